' Turns the controller's reflection model into separated text and sends it to a file the user
' picks, to the clipboard, or to a bulk export over all listed rocks and explosives. Every path
' formats through CompileReflectionDataToExportFormat.
Partial Public Class ReflectionCalculatorView
    Inherits ControlledControl

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean

        Select Case keyData

            ' Ctrl+Shift+L passes the full rock and explosive lists and the controller's scaling
            ' settings to the bulk export, with the formatter as a callback.
            Case Keys.Control Or Keys.Shift Or Keys.L
                BreakBulkExport.BulkCSVSave(cbo_rock.Rocks, cbo_explosive.Explosives, Controller.IsWeightScaled, Controller.AttenuationSlope,
                              AddressOf CompileReflectionDataToExportFormat)

            Case Else
                ' Other keys go to the base so normal shortcuts still work.
                Return MyBase.ProcessCmdKey(msg, keyData)
        End Select

        ' Returning True marks the key as handled.
        Return True
    End Function

    ''' <summary>Saves the reflection data, separated by the given character, to a file the user picks.</summary>
    Private Sub report_to_file(separator As Char)
        ' Only a semicolon separator gets the CSV filter.
        Using dialog As New SaveFileDialog() With {.Filter = If(separator = ";"c, "CSV (*.csv)|*.csv", "Text (*.txt)|*.txt"), .OverwritePrompt = True}
            ' If the dialog is cancelled, nothing is written.
            If dialog.ShowDialog(Me) <> DialogResult.OK Then Return
            System.IO.File.WriteAllText(dialog.FileName, CompileReflectionDataToExportFormat(separator).ToString())
        End Using
    End Sub

    Private Sub CopyReflectionStatsToClipboard(a As Char)
        Dim sb As System.Text.StringBuilder = CompileReflectionDataToExportFormat(a)
        My.Computer.Clipboard.SetText(sb.ToString)
    End Sub

    Private Function CompileReflectionDataToExportFormat(a As Char) As System.Text.StringBuilder
        Return ReflectionDataExport.CompileReflectionDataToExportFormat(Controller.ReflectionModel, a)
    End Function

End Class
