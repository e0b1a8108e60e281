''' <summary>
''' Keeps at most one active UIState for a viewport and switches between states. States are
''' registered with toolbar or menu buttons through attach and attachSubBtn, which also give them
''' this manager. Every switch goes through execute. It ends the current state by clearing point
''' entry and the hint, calling endState and raising StateEnded. It then sets the new state's
''' manager and focus and calls its beginState. Passing Nothing cancels the active state, and the
''' viewport's cancel context-menu item is visible only while a state is active.
''' </summary>
Public Class StateManager
    Private state As UIState
    Private viewport As UU_CAD.CADViewportControl
    Private _globalSettings As GlobalSettings
    Private _parentForm As IParentForm

    ''' <summary>
    ''' Every state bound to a button, which attach checks to see whether a button is already held
    ''' by another state.
    ''' </summary>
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
    ''' Event-handler form of execute(Nothing): it ends the active state and starts none.
    ''' </summary>
    Private Sub cancelHandler(ByVal sender As Object, ByVal e As EventArgs)
        execute(Nothing)
    End Sub

    Friend Sub attach(ByVal state As UIState, ByVal btn As DevComponents.DotNetBar.ButtonItem)
        Dim canStayActive As Boolean = False

        btn.AutoCheckOnClick = True
        canStayActive = True

        ' Only the first state bound to a button gets canStayActive True; a later state bound to
        ' the same button gets False.
        For Each s As UIState In allStates
            If s.Button Is btn Then
                canStayActive = False
            End If
        Next

        state.Manager = Me
        state.BindButtonToState(btn, canStayActive)

        allStates.Add(state)
    End Sub

    Friend Sub attachSubBtn(ByVal state As UIState, ByVal btn As DevComponents.DotNetBar.ButtonItem)
        state.Manager = Me
        state.bindSubButtonToState(btn)

        ' A menu-item state may be bound to several sub-buttons, so it is added to the list only
        ' once.
        If Not allStates.Contains(state) Then
            allStates.Add(state)
        End If
    End Sub

    Friend Sub execute(ByVal s As UIState)
        ' When s is already the current state, this block is skipped, so that state's beginState
        ' simply runs again.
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

            state = Nothing
            ' The event fires after state is cleared, so handlers that read CurrentState see
            ' Nothing.
            RaiseEvent StateEnded(endedState)

            ' Cancelling an active state returns here, so restoreCamera below is reached only when
            ' execute(Nothing) is called with no state active.
            If s Is Nothing Then
                If viewport IsNot Nothing Then
                    viewport.CancelContextMenuItemVisible = False
                End If
                Return
            End If
        End If

        state = s

        If state IsNot Nothing Then
            state.Manager = Me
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
        ' A request from a state that has already been replaced does nothing, so it cannot end the
        ' state that followed it.
        If state Is s Then
            execute(Nothing)
        End If
    End Sub

    Public Sub New(ByVal viewport As UU_CAD.CADViewportControl)
        Me.viewport = viewport
        allStates = New List(Of UIState)
    End Sub

    ''' <summary>The manager of the main window's viewport: its states reach the settings and the window through it.</summary>
    Public Sub New(ByVal viewport As UU_CAD.CADViewportControl, ByVal globalSettings As GlobalSettings, ByVal parentForm As IParentForm)
        Me.New(viewport)
        _globalSettings = globalSettings
        _parentForm = parentForm
    End Sub

    Friend ReadOnly Property ViewportControl As UU_CAD.CADViewportControl
        Get
            Return Me.viewport
        End Get
    End Property

    Friend ReadOnly Property GlobalSettings As GlobalSettings
        Get
            Return _globalSettings
        End Get
    End Property

    Friend ReadOnly Property ParentForm As IParentForm
        Get
            Return _parentForm
        End Get
    End Property

#Region "The names the callers use"
    Friend Sub AddState(ByVal state As UIState, ByVal btn As DevComponents.DotNetBar.ButtonItem)
        attach(state, btn)
    End Sub

    Friend Sub AddMenuItemState(ByVal state As UIState, ByVal btn As DevComponents.DotNetBar.ButtonItem)
        attachSubBtn(state, btn)
    End Sub

    Friend Sub SetState(ByVal s As UIState)
        execute(s)
    End Sub

    Friend Sub ChangeState(ByVal s As UIState)
        execute(s)
    End Sub

    Friend Sub BeginState(ByVal s As UIState)
        execute(s)
    End Sub

    Friend Sub BeginEvent(ByVal s As UIState)
        execute(s)
    End Sub

    ''' <summary>
    ''' Neither push method keeps a stack; each replaces the active state just as SetState does.
    ''' </summary>
    Friend Sub push(ByVal s As UIState)
        execute(s)
    End Sub

    Friend Sub PushState(ByVal s As UIState)
        execute(s)
    End Sub

    Friend Sub PopState(ByVal s As UIState)
        cancelCurrentlyActiveState(s)
    End Sub

    Friend Function GetCurrentState() As UIState
        Return state
    End Function

    ''' <summary>The child form active in the main window, if any.</summary>
    Friend Function getActiveMDIChildForm() As Form
        ' Returns Nothing when the parent is not a Form or has no active MDI child.
        Return TryCast(_parentForm, Form)?.ActiveMdiChild
    End Function

    Friend Sub CloseParentForm(ByVal form As Form)
        If form IsNot Nothing Then
            form.Close()
        End If
    End Sub
#End Region
End Class
