' Shows notifications over an owner control while tracking them in one shared list, so at most one
' notification is tracked at a time. Each public display method first calls
' ClearAllNotifications_Locker, which creates the list on first use or hides and disposes whatever
' is already listed. Fading notifications are then built by GetFaddingNotification, given any
' extra settings, shown and added to the list. The AutoHide variants also switch on the shutdown
' timer with the caller's delay. DisplayNotificationControl follows the same clear-then-track
' pattern with a different control type and fixed styling.
Namespace Notification
    Public NotInheritable Class NotificationManager
        ''' <summary>
        ''' Stays Nothing until the first display call, because only ClearAllNotifications_Locker
        ''' creates it; every Add below relies on that call coming first.
        ''' </summary>
        Private Shared _notifications As List(Of Control)

        ''' <summary>
        ''' The constructor is private and every member is Shared, so the class is used without an
        ''' instance.
        ''' </summary>
        Private Sub New()

        End Sub

        ''' <summary>
        ''' Uses a default 12-point Segoe UI font and no image.
        ''' </summary>
        Public Shared Sub DisplaySingleFaddingNotification(ByVal title As String, ByVal message As String, ByVal owner As Control)
            Dim fnote As FaddingNotification
            ' This must run before Add: it creates the list on first use and removes the previous
            ' notification, so only the new one ends up tracked.
            ClearAllNotifications_Locker()
            Dim font_ As New Font("Segoe UI", 12)
            fnote = GetFaddingNotification(title, message, font_, Nothing)
            fnote.Show(owner)
            _notifications.Add(fnote)
        End Sub

        Public Shared Sub DisplaySingleFaddingNotification(ByVal title As String, ByVal message As String, ByVal text_font As Font, ByVal owner As Control)
            Dim fnote As FaddingNotification
            ClearAllNotifications_Locker()
            fnote = GetFaddingNotification(title, message, text_font, Nothing)
            fnote.Show(owner)
            _notifications.Add(fnote)
        End Sub

        Public Shared Sub DisplaySingleFaddingNotification(ByVal title As String, ByVal message As String, ByVal text_font As Font, ByVal text_alignment As ContentAlignment, ByVal owner As Control)
            Dim fnote As FaddingNotification
            ClearAllNotifications_Locker()
            fnote = GetFaddingNotification(title, message, text_font, Nothing)
            ' Alignment is set after construction, so it overrides whatever default the
            ' notification has.
            fnote.MessageAlignment = text_alignment
            fnote.Show(owner)
            _notifications.Add(fnote)
        End Sub

        ''' <summary>
        ''' A non-null image selects the image constructor in GetFaddingNotification; passing
        ''' Nothing makes this overload behave like the first one.
        ''' </summary>
        Public Shared Sub DisplaySingleFaddingNotification(ByVal title As String, ByVal message As String, ByVal img As Image, ByVal owner As Control)
            Dim fnote As FaddingNotification
            ClearAllNotifications_Locker()
            Dim font_ As New Font("Segoe UI", 12)
            fnote = GetFaddingNotification(title, message, font_, img)
            fnote.Show(owner)
            _notifications.Add(fnote)
        End Sub


        ''' <summary>
        ''' There are three cases: the list is missing and is created; it has items and they are
        ''' cleared; or it is empty and nothing happens.
        ''' </summary>
        Private Shared Sub ClearAllNotifications_Locker()
            If (_notifications IsNot Nothing) Then
                If (_notifications.Count > 0) Then
                    ClearAllNotifications()
                End If
            Else
                _notifications = New List(Of Control)
            End If
        End Sub

        ''' <summary>
        ''' Chooses the constructor by whether an image was supplied. Every notification built here
        ''' has FadeOut turned on, whichever display method asked for it.
        ''' </summary>
        Private Shared Function GetFaddingNotification(ByVal title As String, ByVal message As String, ByVal text_font As Font, ByVal img As Image) As FaddingNotification
            Dim fnote As FaddingNotification
            If (img IsNot Nothing) Then
                fnote = New FaddingNotification(title, message, text_font, img)
            Else
                fnote = New FaddingNotification(title, message, text_font)
            End If
            fnote.FadeOut = True
            Return fnote
        End Function

        ''' <summary>
        ''' Unlike the DisplaySingle methods, this turns on the shutdown timer so the notification
        ''' closes itself after shut_down_delay.
        ''' </summary>
        Public Shared Sub AutoHideFaddingNotification(ByVal title As String, ByVal message As String, ByVal shut_down_delay As Integer, ByVal owner As Control)
            ClearAllNotifications_Locker()
            Dim font_ As New Font("Segoe UI", 12)
            Dim fnote As FaddingNotification = GetFaddingNotification(title, message, font_, Nothing)
            fnote.UseShutdownTimer = True
            fnote.ShutdownTimerDelay = shut_down_delay
            fnote.Show(owner)
            _notifications.Add(fnote)
        End Sub

        Public Shared Sub AutoHideFaddingNotification(ByVal title As String, ByVal message As String, ByVal text_font As Font, ByVal shut_down_delay As Integer, ByVal owner As Control)
            ClearAllNotifications_Locker()
            Dim fnote As FaddingNotification = GetFaddingNotification(title, message, text_font, Nothing)
            fnote.UseShutdownTimer = True
            fnote.ShutdownTimerDelay = shut_down_delay
            fnote.Show(owner)
            _notifications.Add(fnote)
        End Sub

        Public Shared Sub AutoHideFaddingNotification(ByVal title As String, ByVal message As String, ByVal text_font As Font, ByVal text_alignment As ContentAlignment, ByVal text_color As Color, ByVal shut_down_delay As Integer, ByVal owner As Control)
            Dim fnote As FaddingNotification
            ClearAllNotifications_Locker()
            fnote = GetFaddingNotification(title, message, text_font, Nothing)
            fnote.MessageAlignment = text_alignment
            fnote.UseShutdownTimer = True
            fnote.ShutdownTimerDelay = shut_down_delay
            ' Color is applied on top of the shared setup only in this overload and the next one.
            fnote.MessageColor = text_color
            fnote.Show(owner)
            _notifications.Add(fnote)
        End Sub

        Public Shared Sub AutoHideFaddingNotification(ByVal title As String, ByVal message As String, ByVal text_font As Font, ByVal text_alignment As ContentAlignment, ByVal text_color As Color, ByVal shut_down_delay As Integer, ByVal form_height As Integer, ByVal owner As Control)
            Dim fnote As FaddingNotification
            ClearAllNotifications_Locker()
            fnote = GetFaddingNotification(title, message, text_font, Nothing)
            fnote.MessageAlignment = text_alignment
            fnote.UseShutdownTimer = True
            fnote.ShutdownTimerDelay = shut_down_delay
            fnote.MessageColor = text_color
            ' Only this overload sets FormHeight.
            fnote.FormHeight = form_height
            fnote.Show(owner)
            _notifications.Add(fnote)
        End Sub

        Public Shared Sub AutoHideFaddingNotification(ByVal title As String, ByVal message As String, ByVal img As Image, ByVal shut_down_delay As Integer, ByVal owner As Control)
            Dim fnote As FaddingNotification
            ClearAllNotifications_Locker()
            Dim font_ As New Font("Segoe UI", 12)
            fnote = GetFaddingNotification(title, message, font_, img)
            fnote.UseShutdownTimer = True
            fnote.ShutdownTimerDelay = shut_down_delay
            fnote.Show(owner)
            _notifications.Add(fnote)
        End Sub

        ''' <summary>
        ''' Returns at once if nothing has been shown yet or the list is empty. Otherwise it hides
        ''' and disposes every tracked control, including the NotificationControl2 added by
        ''' DisplayNotificationControl.
        ''' </summary>
        Public Shared Sub ClearAllNotifications()
            If (_notifications Is Nothing) Then Return
            If _notifications.Count <= 0 Then Return
            For Each ctrl As Control In _notifications
                ctrl.Hide()
                ctrl.Dispose()
            Next
            ' Processes pending window messages so the hidden controls are handled before the list
            ' is emptied and a new notification is shown.
            Application.DoEvents()
            _notifications.Clear()
        End Sub


        ' March 21, 2015
        Public Shared Sub DisplayNotificationControl(ByVal message As String, ByVal owner As Control, Optional ByVal image As Image = Nothing)
            ClearAllNotifications_Locker()
            Dim fnote As NotificationControl2
            ' The owner goes to the constructor, and DisplayNotification shows the control, so
            ' there is no Show(owner) call here.
            fnote = New NotificationControl2(message, owner)

            ' Initialize & Set Customizations
            fnote.Font = New Font("Segoe UI", 12)
            fnote.FontColor = Color.Black
            fnote.TextAreaBackColor = Color.White
            fnote.Image = image
            ' The control is placed bottom-middle, 30 units from the owner's edge, with 10-unit
            ' padding and centered text.
            fnote.PositionFromEdgeOfControl = 30
            fnote.Padding = New System.Windows.Forms.Padding(10)
            fnote.RelativePosition = NotificationControl2.PositionType.BottomMiddle
            fnote.HorizontalTextAlignment = System.Drawing.StringAlignment.Center

            fnote.DisplayNotification()
            ' Adding it to the list means the next display call or ClearAllNotifications also
            ' disposes it.
            _notifications.Add(fnote) ' 2/13/2017
        End Sub
    End Class
End Namespace
