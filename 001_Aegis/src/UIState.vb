Imports DevComponents.DotNetBar

''' <summary>
''' Base of the viewport's tool modes (states). The <see cref="StateManager"/> binds a state to a ribbon
''' button or menu item, begins it when the button is pressed and ends it when another state begins, the
''' button is released, or the state itself finishes or aborts. A state reaches the viewport, the program's
''' settings and the main window through the manager that runs it.
''' </summary>
Public MustInherit Class UIState

    Private m_manager As StateManager
    Private m_button As ButtonItem
    Private m_subButtons As New List(Of ButtonItem)
    Private m_canStayActive As Boolean
    Private m_camera As UU_CAD.CADCamera

    ''' <summary>What the state does when it begins.</summary>
    Public MustOverride Sub beginState()

    ''' <summary>What the state does when it ends (finished, aborted or replaced by another state).</summary>
    Public MustOverride Sub endState()

    ''' <summary>The manager that runs this state; set when it is attached to a button or begun.</summary>
    Friend Property Manager As StateManager
        Get
            Return m_manager
        End Get
        Set(value As StateManager)
            m_manager = value
        End Set
    End Property

    ''' <summary>The ribbon button the state is bound to (Nothing when begun from code only).</summary>
    Public ReadOnly Property Button As ButtonItem
        Get
            Return m_button
        End Get
    End Property

#Region "Context: viewport, settings, main window"
    Protected ReadOnly Property GlobalSettings As GlobalSettings
        Get
            Return m_manager?.GlobalSettings
        End Get
    End Property

    ''' <summary>The 3-D viewport the state works in.</summary>
    Protected Function ViewportControl() As UU_CAD.CADViewportControl
        Return m_manager?.ViewportControl
    End Function

    Protected ReadOnly Property activeViewport As UU_CAD.CADViewportControl
        Get
            Return ViewportControl()
        End Get
    End Property

    Protected ReadOnly Property activeCADViewport As UU_CAD.CADViewportControl
        Get
            Return ViewportControl()
        End Get
    End Property

    Protected ReadOnly Property Viewport As UU_CAD.CADViewportControl
        Get
            Return ViewportControl()
        End Get
    End Property

    Protected Function getCADControl() As UU_CAD.CADViewportControl
        Return ViewportControl()
    End Function

    Protected Function getViewport() As UU_CAD.CADViewportControl
        Return ViewportControl()
    End Function

    Protected Function getActiveViewport() As UU_CAD.CADViewportControl
        Return ViewportControl()
    End Function

    ''' <summary>Shows a form as a child of the main window.</summary>
    Protected Sub ShowChildForm(child As ChildFormSuperClass)
        If m_manager?.ParentForm IsNot Nothing Then
            m_manager.ParentForm.ShowChildForm(child)
        Else
            child.Show()
        End If
    End Sub

    ''' <summary>A length in the project's units (metres, or feet for an imperial project), with its unit if asked.</summary>
    Protected Function formatLength(metres As Double, digits As Integer, showUnit As Boolean) As String
        Dim metric As Boolean = GlobalSettings?.ActiveProject Is Nothing OrElse GlobalSettings.ActiveProject.Metric
        Dim value As Double = If(metric, metres, metres / 0.3048)
        Dim text As String = value.ToString("F" & digits)
        If showUnit Then text &= If(metric, " m", " ft")
        Return text
    End Function
#End Region

#Region "Ending the state"
    ''' <summary>Ends the state after it has done its work.</summary>
    Protected Sub finishState()
        If m_manager IsNot Nothing Then
            m_manager.cancelCurrentlyActiveState(Me)
        Else
            endState()
        End If
    End Sub

    ''' <summary>Ends the state when its input was cancelled or could not be used.</summary>
    Protected Sub abortState()
        finishState()
    End Sub
#End Region

#Region "Camera"
    Protected Sub saveCamera()
        If ViewportControl() IsNot Nothing Then
            m_camera = ViewportControl().Camera
        End If
    End Sub

    Friend Sub restoreCamera()
        If m_camera IsNot Nothing AndAlso ViewportControl() IsNot Nothing Then
            ViewportControl().Camera = m_camera
        End If
    End Sub
#End Region

#Region "Buttons"
    ''' <summary>
    ''' Binds the state to its button: a click begins the state; when the state may stay active on its button,
    ''' a second click ends it.
    ''' </summary>
    Friend Sub BindButtonToState(btn As ButtonItem, canStayActive As Boolean)
        m_button = btn
        m_canStayActive = canStayActive
        AddHandler btn.Click, AddressOf Button_Click
    End Sub

    ''' <summary>Binds a menu item that begins the state.</summary>
    Friend Sub bindSubButtonToState(btn As ButtonItem)
        If Not m_subButtons.Contains(btn) Then
            m_subButtons.Add(btn)
            AddHandler btn.Click, AddressOf SubButton_Click
        End If
    End Sub

    Private Sub Button_Click(sender As Object, e As EventArgs)
        If m_manager Is Nothing Then Return
        If m_manager.CurrentState Is Me AndAlso m_canStayActive Then
            finishState()
        Else
            m_manager.execute(Me)
        End If
    End Sub

    Private Sub SubButton_Click(sender As Object, e As EventArgs)
        m_manager?.execute(Me)
    End Sub

    ''' <summary>Shows on its button whether the state is active.</summary>
    Friend Sub hasFocus(focused As Boolean)
        If m_button IsNot Nothing Then
            m_button.Checked = focused
        End If
    End Sub
#End Region

End Class
