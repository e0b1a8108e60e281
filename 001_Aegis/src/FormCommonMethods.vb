''' <summary>
''' Shared window-placement helpers: one tests whether a form fits wholly inside a single screen,
''' the other computes offsets that centre a form within a screen's working area.
''' </summary>
Public NotInheritable Class FormCommonMethods

    Private Sub New()
    End Sub

    Public Shared Function IsFormVisible(ByVal f As Form) As Boolean
        Dim displays() = Screen.AllScreens

        For Each display In displays
            Dim bounds = display.Bounds

            ' A form straddling two monitors fits neither alone and yields False.
            If bounds.Contains(f.Bounds) Then Return True
        Next

        Return False
    End Function

    Public Shared Function DetermineScreenCenterRelativeToWindow(ByVal display As Screen, ByVal f As Form) As Point
        Dim workingArea = display.WorkingArea

        Dim w = workingArea.Size.Width
        Dim h = workingArea.Size.Height

        Dim x = (w - f.Width) / 2
        Dim y = (h - f.Height) / 2

        ' Convert.ToInt32 rounds halves to even, so a 1921-wide area and 800-wide form give 560.5,
        ' which becomes 560.
        Return New Point(Convert.ToInt32(x), Convert.ToInt32(y))
    End Function

End Class
