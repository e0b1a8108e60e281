Imports System.Reflection

Namespace Aegis

    ''' <summary>
    ''' Answers a modal window that a job opens, as the user would: a timer of the test's thread waits for the window and
    ''' runs the answer on it once (each answer has its own timer, so a window opened from an answer can be answered too).
    ''' Mono's own dialogs are answered through the controls they are made of.
    ''' </summary>
    Friend NotInheritable Class ModalDialogs

        Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic

        ''' <summary>Runs answer on the first visible window that fits, once it is open; disposing the timer given back stops waiting.</summary>
        Friend Shared Function Answer(fits As Func(Of Form, Boolean), respond As Action(Of Form)) As Timer
            Dim timer As New Timer() With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       Dim window = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso fits(f))
                                       If window Is Nothing Then Return
                                       timer.Dispose()
                                       respond(window)
                                   End Sub
            timer.Start()
            Return timer
        End Function

        ''' <summary>Answers the next open-file dialog with the file, as if picked and opened (leaving Mono's list of recent files as it was).</summary>
        Friend Shared Sub PickFile(path As String)
            Answer(Function(f) TypeOf DialogOf(f) Is FileDialog,
                   Sub(f)
                       Dim dialog = DialogOf(f)
                       GetType(FileDialog).GetField("fileNames", Flags).SetValue(dialog, {path})
                       ' Closed with OK, not by its Open button (which adds the file to the recent files other dialogs list).
                       GetType(FileDialog).GetField("disable_form_closed_event", Flags).SetValue(dialog, True)
                       f.DialogResult = DialogResult.OK
                   End Sub)
        End Sub

        ''' <summary>The common dialog a window of Mono's shows, if it is one.</summary>
        Friend Shared Function DialogOf(window As Form) As CommonDialog
            Dim owner = window.GetType().GetField("owner", Flags)
            Return If(owner Is Nothing, Nothing, TryCast(owner.GetValue(window), CommonDialog))
        End Function

    End Class

End Namespace
