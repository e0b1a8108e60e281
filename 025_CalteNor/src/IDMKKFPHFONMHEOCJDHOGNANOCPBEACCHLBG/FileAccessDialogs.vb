Imports CalteNor
Namespace Global.IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG
    ''' <summary>
    ''' Wraps the file browser form for picking and saving files. The chosen path comes back through
    ''' the shared SelectedPath field, and after an open or a save the workflow manager refreshes
    ''' menus, toolbars and panels.
    ''' </summary>
    Friend Class FileAccessDialogs
        ''' <summary>
        ''' Reset to empty before each dialog and read back after it, so callers get an empty string
        ''' when nothing sets it.
        ''' </summary>
        Friend Shared SelectedPath As String

        Public Sub New()
            RuntimeInitializer.Initialize()
        End Sub

        Shared Sub New()
            RuntimeInitializer.Initialize()
            SelectedPath = ""
        End Sub

        ''' <summary>
        ''' Both message helpers always return False, so a caller can show the message and report
        ''' failure in one statement.
        ''' </summary>
        Public Shared Function ShowNotPermittedMessage() As Boolean
            StromaConsole.ShowMessage("The method or operation is not permitted in this mode. Please restart Stroma in Windows mode.")
            Return False
        End Function

        Public Shared Function ShowFilePathNotPermittedMessage() As Boolean
            StromaConsole.ShowMessage("Access to filepath is not permitted in this mode, please restart Stroma in Windows mode.")
            Return False
        End Function

        Public Shared Function SelectFile() As String
            SyncLock StromaConsole.LockObject
                If Not AlwaysFalse() Then
                    SelectedPath = ""
                End If

                ' The dialog, the refreshes and the read of SelectedPath all happen inside the
                ' lock, so another dialog call on the same lock cannot reset the field in between.
                Call New StromaConsole().ShowSelectObjectForm(Nothing, GetType(FileBrowserPanel), Nothing, True, False, True, False, "", "", Nothing, False, False, False)

                ' These refreshes run whether or not a file was chosen.
                WorkflowManager.GetInstance().RefreshMenus(RefreshTrigger.FileOpened)
                WorkflowManager.GetInstance().RefreshToolbars(RefreshTrigger.FileOpened)
                WorkflowManager.GetInstance().RefreshPanels(RefreshTrigger.FileOpened)
                Return SelectedPath
            End SyncLock
        End Function

        Public Shared Function SelectFile(ByVal showfolders As Boolean, ByVal showbackarrow As Boolean, ByVal showcreatefile As Boolean, ByVal showcreatefolder As Boolean, ByVal showotherfiles As Boolean, ByVal singleclickonly As Boolean) As String
            SyncLock StromaConsole.LockObject
                If AlwaysTrue() Then
                    SelectedPath = ""
                    ' Same flow as SelectFile(), but BuildDialogOptions combines the six flags and
                    ' passes them in the argument slot that SaveFile uses for its text.
                    Call New StromaConsole().ShowSelectObjectForm(Nothing, GetType(FileBrowserPanel), Nothing, True, False, True, False, StromaConsole.BuildDialogOptions(showfolders, showbackarrow, showcreatefile, showcreatefolder, showotherfiles, singleclickonly), "", Nothing, False, False, False)
                End If

                WorkflowManager.GetInstance().RefreshMenus(RefreshTrigger.FileOpened)
                WorkflowManager.GetInstance().RefreshToolbars(RefreshTrigger.FileOpened)
                WorkflowManager.GetInstance().RefreshPanels(RefreshTrigger.FileOpened)
                Return SelectedPath
            End SyncLock
        End Function

        Public Shared Function SaveFile(ByVal ot As String) As Boolean
            SyncLock StromaConsole.LockObject
                If AlwaysTrue() Then
                    ' A Nothing result from the form returns False early and skips the FileSaved
                    ' refreshes.
                    If New StromaConsole().ShowSelectObjectForm(Nothing, GetType(FileBrowserPanel), Nothing, True, False, False, True, ot, "", Nothing, False, False, False) Is Nothing Then Return False
                End If

                WorkflowManager.GetInstance().RefreshMenus(RefreshTrigger.FileSaved)
                WorkflowManager.GetInstance().RefreshToolbars(RefreshTrigger.FileSaved)
                WorkflowManager.GetInstance().RefreshPanels(RefreshTrigger.FileSaved)
            End SyncLock
            Return True
        End Function

        Friend Shared Function AlwaysTrue() As Boolean
            Return True
        End Function

        Friend Shared Function AlwaysFalse() As Boolean
            Return False
        End Function
    End Class
End Namespace
