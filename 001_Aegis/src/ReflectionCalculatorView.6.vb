Partial Public Class ReflectionCalculatorView
    Inherits ControlledControl

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean

        Select Case keyData

            Case Keys.Control Or Keys.Shift Or Keys.L
                ' Exports all rocks and explosives in the combo boxes, not just the selected ones,
                ' using the current scaling and slope settings.
                BreakBulkExport.BulkCSVSave(cbo_rock.Rocks, cbo_explosive.Explosives, Controller.IsWeightScaled, Controller.AttenuationSlope,
                              AddressOf CompileReflectionDataToExportFormat)

            Case Else
                ' Other keys keep their default handling.
                Return MyBase.ProcessCmdKey(msg, keyData)
        End Select

        ' Returning True marks Ctrl+Shift+L as handled, so it is not passed on to the base class
        ' or other controls.
        Return True
    End Function

    Private Sub CopyReflectionStatsToClipboard(a As Char)
        Dim sb As System.Text.StringBuilder = CompileReflectionDataToExportFormat(a)
        My.Computer.Clipboard.SetText(sb.ToString)
    End Sub

    Private Function CompileReflectionDataToExportFormat(a As Char) As System.Text.StringBuilder
        Return CompileReflectionDataToExportFormat(Controller.ReflectionModel, a)
    End Function

End Class
