Imports System.Runtime.InteropServices
Imports System.Threading

Namespace Common

    ''' <summary>
    ''' Shows Cursor over the program while its main window stays busy for longer than Delay, so
    ''' that short operations show no cursor change. Start watches the window on a background
    ''' thread, which asks the window's thread for an answer and sets the cursor while it gets none.
    ''' Where the system has no such calls (not Windows) the watch ends at once.
    ''' </summary>
    Public NotInheritable Class AutomaticCursorWaitState

        Private Const WM_NULL As Integer = 0
        Private Const SMTO_ABORTIFHUNG As Integer = 2

        Private Shared _watcher As Thread

        Public Shared Property Delay As TimeSpan = TimeSpan.FromMilliseconds(500)
        Public Shared Property MainWindowHandle As IntPtr
        Public Shared Property Cursor As Cursor = Cursors.WaitCursor

        ''' <summary>Starts watching the main window; a second call leaves the watch running.</summary>
        Public Shared Sub Start()
            If _watcher IsNot Nothing Then Return
            _watcher = New Thread(AddressOf Watch) With {.IsBackground = True, .Name = "AutomaticCursorWaitState"}
            _watcher.Start()
        End Sub

        Private Shared Sub Watch()
            Try
                Dim busy = False
                While True
                    Dim window = MainWindowHandle
                    If window = IntPtr.Zero Then
                        Thread.Sleep(Delay)
                        Continue While
                    End If
                    Dim result As IntPtr
                    Dim answered = SendMessageTimeout(window, WM_NULL, IntPtr.Zero, IntPtr.Zero, SMTO_ABORTIFHUNG,
                                                      CInt(Delay.TotalMilliseconds), result) <> IntPtr.Zero
                    If Not answered AndAlso Not busy Then
                        ShowCursor(window)
                    End If
                    busy = Not answered
                    If answered Then Thread.Sleep(Delay)
                End While
            Catch ex As DllNotFoundException
                ' No such calls on this system: nothing to watch with.
            Catch ex As EntryPointNotFoundException
                ' No such calls on this system: nothing to watch with.
            End Try
        End Sub

        ''' <summary>Sets the cursor from the input state of the window's thread.</summary>
        Private Shared Sub ShowCursor(window As IntPtr)
            Dim processId As Integer
            Dim windowThread = GetWindowThreadProcessId(window, processId)
            Dim ownThread = GetCurrentThreadId()
            If AttachThreadInput(ownThread, windowThread, True) Then
                SetCursor(Cursor.Handle)
                AttachThreadInput(ownThread, windowThread, False)
            End If
        End Sub

        <DllImport("user32.dll")>
        Private Shared Function SendMessageTimeout(hWnd As IntPtr, msg As Integer, wParam As IntPtr, lParam As IntPtr,
                                                   flags As Integer, timeout As Integer, ByRef result As IntPtr) As IntPtr
        End Function

        <DllImport("user32.dll")>
        Private Shared Function GetWindowThreadProcessId(hWnd As IntPtr, ByRef processId As Integer) As Integer
        End Function

        <DllImport("kernel32.dll")>
        Private Shared Function GetCurrentThreadId() As Integer
        End Function

        <DllImport("user32.dll")>
        Private Shared Function AttachThreadInput(idAttach As Integer, idAttachTo As Integer, attach As Boolean) As Boolean
        End Function

        <DllImport("user32.dll")>
        Private Shared Function SetCursor(cursorHandle As IntPtr) As IntPtr
        End Function

    End Class

End Namespace
