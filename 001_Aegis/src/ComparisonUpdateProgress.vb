' Brings every out-of-date comparison in the active project up to date on a background thread that
' starts once the form is shown. Each comparison's progress events are forwarded to the progress
' bar and the group box caption through the captured UI synchronization context. Closing the form,
' including through the abort button, cancels the shared token that each Compare call receives. If
' the loop finishes without cancellation, the form either closes or, when a report was supplied,
' runs a null database product check and then opens the report editor or shows the failure
' details.
Imports UUBase.Common
Imports Aegis.Debugging


Public Class ComparisonUpdateProgress

    Private threadTokenSource As System.Threading.CancellationTokenSource
    Dim thread As Threading.Thread
    Dim threadSynchronizationContext As System.Threading.SynchronizationContext
    Private _Report As Report

    ''' <summary>Brings the project's out-of-date comparisons up to date once shown; the report (if any) opens afterwards.</summary>
    Public Sub New(globalSettings As GlobalSettings, report As Report)
        MyBase.New(globalSettings)
        InitializeComponent()
        _Report = report
        ' Work starts on Shown rather than in the constructor, so the form is visible and
        ' SynchronizationContext.Current is the UI context when it is captured.
        AddHandler Shown, AddressOf updateComparisonsButtonClicked
        AddHandler FormClosing, AddressOf Form_Close
    End Sub
    Private Sub buttonPressed(sender As Object, e As EventArgs) Handles abortButton.Click

        ' Closing raises FormClosing, which cancels the token; this is the button's only way to
        ' stop the worker.
        Me.Close()

    End Sub

    Private Sub updateComparisonsButtonClicked(sender As Object, e As EventArgs)


        ProgressBar1.Value = 0
        ' The list is snapshotted on the UI thread before the worker starts, so the loop runs over
        ' a fixed array. For example, two stale comparisons produce captions with counters 1 and 2
        ' against a total of 2.
        Dim comparisons As Comparison() = _global.ActiveProject.Comparisons.Where(Function(c) c.UpToDate = False).ToArray
        threadSynchronizationContext = System.Threading.SynchronizationContext.Current
        threadTokenSource = New System.Threading.CancellationTokenSource
        thread = New System.Threading.Thread(Sub()
                                                 Try
                                                     Dim t As Threading.CancellationToken = threadTokenSource.Token


                                                     For i As Integer = 0 To comparisons.Count - 1
                                                         Dim currentComparison As Comparison = comparisons(i)
                                                         ' A per-iteration copy of i, so the posted caption
                                                         ' lambda, which runs later on the UI thread, shows
                                                         ' this iteration's number.
                                                         Dim counter As Integer = i + 1
                                                         ' The handler is attached only for the duration of
                                                         ' this comparison's Compare call and is detached in
                                                         ' the Finally block, so a throwing or cancelled
                                                         ' Compare does not leave the form subscribed.
                                                         AddHandler currentComparison.Progress, AddressOf Me.Progressing
                                                         threadSynchronizationContext.Post(Sub()
                                                                                               GroupBox1.Text = String.Format(My.Resources.UI_Strings.str_Updating_Comparison, counter.ToString, comparisons.Count.ToString)
                                                                                           End Sub, Nothing)
                                                         Try
                                                             ' An OperationCanceledException thrown here ends the
                                                             ' loop and reaches the Catch below, which skips the
                                                             ' completion post entirely.
                                                             currentComparison.Compare(t)
                                                         Finally
                                                             RemoveHandler currentComparison.Progress, AddressOf Me.Progressing
                                                         End Try
                                                     Next

                                                     threadSynchronizationContext.Post(Sub()

                                                                                           ' The token is checked again when the post runs on
                                                                                           ' the UI thread, so a close that happens after the
                                                                                           ' loop ends but before this runs still suppresses
                                                                                           ' the completion handling.
                                                                                           If t.IsCancellationRequested Then Return
                                                                                           ProgressBar1.StatusText = My.Resources.UI_Strings.str_Complete
                                                                                           ProgressBar1.Value = 100

                                                                                           If _Report IsNot Nothing Then

                                                                                               ' The health check must pass before the report
                                                                                               ' editor opens; on failure the description is shown
                                                                                               ' and the form closes without the editor.
                                                                                               Dim al As OperationResult = ProjectHealthChecks.CheckForNullDatabaseProducts(_global.ActiveProject)
                                                                                               If al.Pass = False Then
                                                                                                   TextBoxMessageForm.ShowMessage(Me, My.Resources.UI_Strings.str_Invalid_PrimingPoints_Text_Message, My.Resources.UI_Strings.str_Invalid_Objects_in_Project, al.Description)
                                                                                                   Me.Close()
                                                                                               Else

                                                                                                   Me.CloseAndShowNewChild(New ReportEditor(_global, Nothing, Nothing, Nothing, _Report, Nothing))

                                                                                               End If

                                                                                           Else

                                                                                               Me.Close()
                                                                                           End If

                                                                                       End Sub, Nothing)

                                                 Catch ex As OperationCanceledException
                                                     ' Clearing the source means a later Form_Close finds
                                                     ' Nothing and skips Cancel.
                                                     threadTokenSource = Nothing


                                                 End Try
                                             End Sub)

        thread.Start()
    End Sub

    Private Sub Form_Close(sender As Object, e As FormClosingEventArgs)


        If threadTokenSource IsNot Nothing Then
            threadTokenSource.Cancel()
        End If
    End Sub

    ''' <summary>
    ''' Progress is raised from within Compare on the worker thread, so every control update is
    ''' posted to the captured UI context instead of touching the controls directly.
    ''' </summary>
    Private Sub Progressing(sender As Object, e As Comparison.ComparisonProgressEventArgs)

        threadSynchronizationContext.Post(Sub()


                                              ProgressBar1.Visible = True
                                              ' A NaN ratio means the progress is unknown and is
                                              ' shown as a marquee. Otherwise the ratio is scaled
                                              ' to a percentage; for example, 0.375 gives
                                              ' CInt(37.5), which rounds to even and yields 38.
                                              If Double.IsNaN(e.Ratio) = True Then

                                                  ProgressBar1.Style = ProgressBarStyle.Marquee

                                              Else
                                                  ProgressBar1.Style = ProgressBarStyle.Continuous
                                                  ProgressBar1.Value = CInt(100 * e.Ratio)
                                              End If

                                              ProgressBar1.StatusText = e.Task

                                          End Sub, Nothing)


    End Sub


End Class
