' Adds debug-form actions that move ring data in and out of files and show or change light-table
' and geometry settings. Collar export walks the active ring set and writes one CSV row per hole
' polyline vertex, after a save dialog. Drift import reads a tab-delimited file into a ring-id to
' hole-id map of mo rows, then adds charges to matching holes. Most click handlers first pass the
' sender to qtz and clear panel_preview before acting. The Create*Buttons functions register
' handlers through quc and qug and return a list that they never add to.
Imports DevComponents.DotNetBar
Imports System.IO
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units

Partial Public Class NewDebugForm
    Inherits ChildFormSuperClass

    ''' <summary>
    ''' Repository service whose Explosives list supplies the fallback explosive when Loading
    ''' Parameters has none set.
    ''' </summary>
    Private qmw As UUBase.Data.Core.Files.CompressedFlatFileRepositoryService

    ''' <summary>
    ''' Exports the hole points of the active ring set to a csv file.
    ''' Locations are exported in meters or feet, angles in degrees.
    ''' </summary>
    Private Sub ExportRingHoleCollars(ByVal useMeters As Boolean)
        ' With no active ring set there is nothing to export, so no dialog is shown and no file is
        ' written.
        If _global.ActiveProject.ActiveScenario.ActiveRingSet Is Nothing Then
            Return
        End If

        Dim activeRingSet = _global.ActiveProject.ActiveScenario.ActiveRingSet
        ' Ring geometry is stored in meters, so ConvertFromBase either leaves values unchanged or
        ' turns them into feet, e.g. 10 m becomes about 32.81 ft.
        Dim converter = New LengthConverter(Length.Unit.Meter, If(useMeters, Length.Unit.Meter, Length.Unit.Feet))
        Dim builder = New System.Text.StringBuilder()
        ' The header row is filled with the localized unit name, so it always matches the units
        ' used in the rows below.
        builder.AppendFormat(My.Resources.UI_Strings.str_Ring_Hole_Collar_Export_Template, If(useMeters, My.Resources.UI_Strings.str_Meters, My.Resources.UI_Strings.str_Feet)).AppendLine()

        'generate data for export
        For Each ringEntity In activeRingSet.RingEntities
            ' The index restarts for each ring but not for each hole, so it counts vertices across
            ' all holes of a ring: two holes with 3 points each get indices 1 to 6.
            Dim pointIndex = 1
            For Each ringHole In ringEntity.Ring.Holes
                ' The pivot depends only on the ring and the hole, so it is found once per hole
                ' and repeated on every vertex row of that hole.
                Dim pivot = RingEntityAccessors.FindPivot(ringEntity, ringHole)
                For Each vertex In ringHole.Polyline.Points
                    Dim refX = converter.ConvertFromBase(ringEntity.ReferencePoint.x)
                    Dim refY = converter.ConvertFromBase(ringEntity.ReferencePoint.y)
                    Dim refZ = converter.ConvertFromBase(ringEntity.ReferencePoint.z)
                    Dim pointX = converter.ConvertFromBase(vertex.x)
                    Dim pointY = converter.ConvertFromBase(vertex.y)
                    Dim pointZ = converter.ConvertFromBase(vertex.z)
                    Dim pivotX = converter.ConvertFromBase(pivot.x)
                    Dim pivotY = converter.ConvertFromBase(pivot.y)
                    Dim pivotZ = converter.ConvertFromBase(pivot.z)
                    ' Angles are stored in radians and written in degrees, with azimuth shifted by
                    ' -90° and dump by +90°: an azimuth of π/2 writes 0 and a dump of 0 writes 90.
                    builder.AppendFormat(My.Resources.UI_Strings.str_Ring_Hole_Collar_Export_Ring_Line,
                                     ringEntity.Id, (ringEntity.Azimuth - (Math.PI / 2)) * 180 / Math.PI,
                                     (ringEntity.Dump + (Math.PI / 2)) * 180 / Math.PI, refX, refY, refZ,
                                     ringHole.Id, pointIndex, pointX, pointY, pointZ, pivotX, pivotY, pivotZ)
                    builder.AppendLine()
                    pointIndex = pointIndex + 1
                Next
            Next
        Next

        'open save file to get path
        Dim fileName = Common.UserPrompts.SaveFileDialogPrompt(Me, My.Resources.UI_Strings.str_Export_Ring_Hole_Collar, String.Format(My.Resources.UI_Strings.str_Move_Hole_CSV_File_Filter, My.Resources.UI_Strings.str_Comma_Separated_Values))

        'check path is provided and create stream if path is provided
        If Not String.IsNullOrEmpty(fileName) Then
            ' FileMode.Create replaces any existing file, so the whole export is rewritten each
            ' time and nothing is appended.
            Using fileStream = New FileStream(fileName, FileMode.Create, FileAccess.Write)
                Using writer = New StreamWriter(fileStream, encoding:=System.Text.Encoding.UTF8)
                    ' The stream is freshly truncated, so seeking to the end leaves the position
                    ' at 0.
                    writer.BaseStream.Seek(0, SeekOrigin.End)
                    writer.Write(builder.ToString())
                    writer.Flush()
                End Using
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Returns defaultValue for null, empty or unparsable text. TryParse follows the current
    ''' culture, so whether "2.5" parses depends on the user's decimal separator.
    ''' </summary>
    Private Function ParseDouble(ByVal value As String, ByVal defaultValue As Double) As Double
        If String.IsNullOrEmpty(value) Then
            Return defaultValue
        Else
            Dim parsed As Double = 0
            If Double.TryParse(value, parsed) Then
                Return parsed
            Else
                Return defaultValue
            End If
        End If
    End Function

    ''' <summary>
    ''' Imports a Drift file providing, for each hole, the distances between which it is charged.
    ''' For every listed hole of a non-empty ring of the active ring set, a charge of the Explosive
    ''' defined in Loading Parameters is added for each listed distance interval.
    ''' </summary>
    Private Sub ImportDriftFile_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Every handler here calls qtz with the sender and clears the preview panel before doing
        ' its own work.
        qtz(sender)
        panel_preview.Controls.Clear()

        If _global.ActiveProject Is Nothing OrElse _global.ActiveProject.ActiveScenario Is Nothing Then
            Return
        End If

        ' A ring set with zero rings would give nothing to match, so the import stops before any
        ' file is opened.
        If _global.ActiveProject.ActiveScenario.ActiveRingSet Is Nothing OrElse _global.ActiveProject.ActiveScenario.ActiveRingSet.RingCount = 0 Then
            Return
        End If

        'Take explosive from Loading Parameters.
        If _global.ActiveProject.LoadingParameters Is Nothing Then
            MessageBox.Show(Me, My.Resources.UI_Strings.str_Set_Loading_parameters)
            Return
        End If

        Dim chargeExplosive As Explosive = _global.ActiveProject.LoadingParameters.Explosive
        If chargeExplosive Is Nothing Then
            ' First() throws InvalidOperationException if the repository has no explosives.
            chargeExplosive = qmw.Explosives.Items().First()
        End If

        Dim fileName = Common.UserPrompts.OpenFileDialogPrompt(Me, My.Resources.UI_Strings.str_Import_Drift_File, "Tab-delimited text (*.txt;*.tsv)|*.txt;*.tsv|All files (*.*)|*.*",
                                                           String.Empty)

        ' File.Exists returns False for a null or empty path, so cancelling the dialog ends the
        ' import quietly.
        If Not File.Exists(fileName) Then
            Return
        End If

        ' Fields are split on tabs and trimmed. Lines starting with "#" are skipped as comments.
        Using parser As New Microsoft.VisualBasic.FileIO.TextFieldParser(fileName)
            parser.TextFieldType = Microsoft.VisualBasic.FileIO.FieldType.Delimited
            parser.Delimiters = New String() {vbTab}
            parser.CommentTokens = New String() {"#"}
            parser.TrimWhiteSpace = True

            ' Rows are grouped by ring id, then by hole id. A hole can list several rows, and each
            ' row becomes its own charge interval.
            Dim rings As Dictionary(Of String, Dictionary(Of String, List(Of mo))) = New Dictionary(Of String, Dictionary(Of String, List(Of mo)))
            Dim columns As Dictionary(Of String, Integer) = New Dictionary(Of String, Integer)()
            ' The first record that is not a comment is taken as the header. Later rows look up
            ' their fields by header name, so column order in the file does not matter.
            Dim isHeader As Boolean = True

            While Not parser.EndOfData
                Dim fields As String()

                Try
                    fields = parser.ReadFields()
                    If isHeader Then
                        'Parse header.
                        For i = 0 To fields.Count() - 1
                            ' Names are upper-cased so "HoleX" and "HOLEX" match. If a name
                            ' appears twice, the later column wins.
                            columns(fields(i).Trim().ToUpper()) = i
                        Next
                        isHeader = False
                        Continue While
                    End If

                    ' A missing header column raises KeyNotFoundException here. The Catch only
                    ' handles MalformedLineException, so that error leaves the method and the file
                    ' is not applied.
                    Dim ringId = fields(columns("ID")) 'Ring
                    Dim holeId = fields(columns("HOLEID")) 'Hole
                    ' Empty or unparsable numbers become 0, so a row with a blank HOLEX charges
                    ' from distance 0.
                    Dim holeX As Double = ParseDouble(fields(columns("HOLEX")), 0) 'HoleX
                    Dim holeY As Double = ParseDouble(fields(columns("HOLEY")), 0) 'HoleY
                    Dim holeZ As Double = ParseDouble(fields(columns("HOLEZ")), 0) 'HoleZ
                    Dim explosiveName = fields(columns("EXPLOSIVE"))

                    Dim entry As New mo(holeId, holeX, holeY, holeZ, explosiveName)

                    ' Dictionaries are created on first sight of a ring or hole, so repeated ids
                    ' add to the same list.
                    If Not rings.ContainsKey(ringId) Then
                        rings(ringId) = New Dictionary(Of String, List(Of mo))
                    End If

                    If Not rings(ringId).ContainsKey(entry.Hole) Then
                        rings(ringId)(entry.Hole) = New List(Of mo)
                    End If

                    'Add hole to corresponding Ring and Hole Dictionary.
                    rings(ringId)(entry.Hole).Add(entry)

                Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
                    'ignore error
                    Continue While
                End Try

            End While

            'Apply charges to holes.
            For Each ringEntity In _global.ActiveProject.ActiveScenario.ActiveRingSet.RingEntities
                'Make sure empty rings are not imported/applied
                If rings.ContainsKey(ringEntity.Id) AndAlso RingEntityCalculations.GetHoleCount(ringEntity) > 0 Then

                    ' Holes with no rows in the file keep their existing charges. Charges are only
                    ' ever added here, never removed.
                    For Each ringHole In ringEntity.Ring.Holes
                        'Check if charge details defined by the Import File for the Hole.
                        If rings(ringEntity.Id).ContainsKey(ringHole.Id) Then
                            Dim entries As List(Of mo) = rings(ringEntity.Id)(ringHole.Id)

                            ' Each row adds a charge built from the Loading Parameters explosive
                            ' (or the fallback). The EXPLOSIVE column stored in mo has no effect
                            ' on the charge.
                            Dim newCharge As Charge = Nothing
                            For Each entry In entries
                                ' CloneSection receives ChargeTo (the HOLEY value) first and
                                ' ChargeFrom (the HOLEX value) second, e.g. HOLEX 2 and HOLEY 8
                                ' give CloneSection(8, 2).
                                Dim section = ringHole.Polyline.CloneSection(entry.ChargeTo, entry.ChargeFrom)
                                newCharge = New Charge(section, chargeExplosive, ringHole.Radius)
                                ' Sections of length 0.001 or less are dropped, so a row whose two
                                ' distances are equal adds no charge.
                                If newCharge.length > 0.001 Then
                                    ringHole.addCharge(newCharge)
                                End If
                            Next
                        End If
                    Next
                End If
                ' This runs for every ring in the set, including rings skipped above, so each ring
                ' is notified once per import.
                ringEntity.notifyGeometryChange()
            Next
        End Using
        Return
    End Sub

    Private Sub ExportAllReports_Click(ByVal sender As Object, ByVal e As EventArgs)
        qtz(sender)
        panel_preview.Controls.Clear()

        ' An empty result, e.g. from a cancelled dialog, ends the action before anything is
        ' exported.
        Dim folder = Common.UserPrompts.BrowseFolderDialogPrompt(Me, My.Resources.UI_Strings.str_Select_Folder_to_Export_to, String.Empty)
        If String.IsNullOrEmpty(folder) Then
            Return
        End If
        ' Only access and I/O errors are turned into messages. Any other exception from the export
        ' controller reaches the caller.
        Try
            'Perform export
            ExportReportsController.ExportAllReports(_global.ActiveProject, folder)
        Catch ex As UnauthorizedAccessException
            MessageBox.Show(Me, My.Resources.UI_Strings.str_Cannot_export_to_the_specified_path, My.Resources.UI_Strings.str_Unauthorized_Access)
        Catch ex As System.IO.IOException
            MessageBox.Show(Me, String.Format(My.Resources.UI_Strings.str_Cannot_export_error_message, ex.Message), My.Resources.UI_Strings.str_Table_Export_Error)
        End Try
    End Sub


    ''' <summary>
    ''' The returned list stays empty. The buttons are passed to qug directly.
    ''' </summary>
    Private Function CreateLightTableButtons() As List(Of ButtonItem)
        Dim buttons As List(Of ButtonItem) = New List(Of ButtonItem)

        'Light Table
        qug(My.Resources.UI_Strings.str_Ring_Entities, quc(My.Resources.UI_Strings.str_Show_Grid, New ButtonActionHandler(AddressOf ShowLightTableGrid_Click), True))
        ' ToggleLightTableHoles_Click decides what to do from the button's current text, so this
        ' starting caption must equal str_Show_Holes for the first click to turn holes on.
        qug(My.Resources.UI_Strings.str_Ring_Entities, quc(My.Resources.UI_Strings.str_Show_Holes, New ButtonActionHandler(AddressOf ToggleLightTableHoles_Click), False))

        Return buttons
    End Function

    Private Sub ShowLightTableGrid_Click(ByVal sender As Object, ByVal e As EventArgs)
        qtz(sender)
        panel_preview.Controls.Clear()
        ' The output control is added before the properties check, so an empty output box stays
        ' visible when no light-table properties exist.
        Dim output = New BasicDebugOutputControl
        panel_preview.Controls.Add(output)
        'To limit scope for the dialog that might have been opened for property editing.
        Using optionsForm = New LightTableOptions2(_global)
            ' The report below is built only after qty returns, so it shows values as they stand
            ' after the options form has been used.
            qty(optionsForm)

            Dim report As System.Text.StringBuilder

            ' Leaving through Return still disposes the options form, because the exit passes
            ' through the End Using.
            If _global.Theme.LightTableProperties IsNot Nothing Then
                output.RichTextBox1.Clear()
            Else
                Return
            End If

            report = New System.Text.StringBuilder
            ' Each line prints one rings-ahead or rings-behind setting. Colors appear both by name
            ' and by their ToString form.
            report.AppendFormat("Rings Ahead: {0}", _global.Theme.LightTableProperties.LightTableRingsAhead).AppendLine()
            report.AppendFormat("Rings Ahead Width: {0}", _global.Theme.LightTableProperties.LightTableRingsAheadLineStyle.Thickness).AppendLine()
            report.AppendFormat("Rings Ahead Color: {0}, {1}", _global.Theme.LightTableProperties.LightTableRingsAheadLineStyle.Color.Name, _global.Theme.LightTableProperties.LightTableRingsAheadLineStyle.Color.ToString()).AppendLine()
            report.AppendFormat("Rings Ahead Dashstyle: {0}", _global.Theme.LightTableProperties.LightTableRingsAheadLineStyle.DashStyle.ToString()).AppendLine()
            report.AppendFormat("Rings Behind: {0}", _global.Theme.LightTableProperties.LightTableRingsBehind).AppendLine()
            report.AppendFormat("Rings Behind Width: {0}", _global.Theme.LightTableProperties.LightTableRingsBehindLineStyle.Thickness).AppendLine()
            report.AppendFormat("Rings Behind Color: {0}, {1}", _global.Theme.LightTableProperties.LightTableRingsBehindLineStyle.Color.Name, _global.Theme.LightTableProperties.LightTableRingsBehindLineStyle.Color.ToString()).AppendLine()
            report.AppendFormat("Rings Behind Dashstyle: {0}", _global.Theme.LightTableProperties.LightTableRingsBehindLineStyle.DashStyle.ToString()).AppendLine()

            ' Setting Text replaces the whole box contents, so the earlier Clear affects only what
            ' is shown while the options form is open.
            output.RichTextBox1.Text = report.ToString()
        End Using
    End Sub

    Private Sub ToggleLightTableHoles_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim button = CType(sender, ButtonItem)
        qtz(sender)
        panel_preview.Controls.Clear()

        ' The button's caption holds the toggle state: "Show Holes" sets the flag True and changes
        ' the caption to "Hide Holes", and any other caption sets it False and changes it back.
        ' The comparison is case-sensitive.
        If String.Compare(button.Text, My.Resources.UI_Strings.str_Show_Holes) = 0 Then
            ' LightTableProperties is not null-checked here, unlike in ShowLightTableGrid_Click.
            _global.Theme.LightTableProperties.ShowLightTableHoles = True
            button.Text = My.Resources.UI_Strings.str_Hide_Holes
        Else
            _global.Theme.LightTableProperties.ShowLightTableHoles = False
            button.Text = My.Resources.UI_Strings.str_Show_Holes
        End If
    End Sub

    Private Function CreateGeometryDebugButtons() As List(Of ButtonItem)
        Dim buttons As List(Of ButtonItem) = New List(Of ButtonItem)

        'Isosurface
        qug(My.Resources.UI_Strings.str_Geometry_Debug, quc(My.Resources.UI_Strings.str_Isosurface_Detailing, New ButtonActionHandler(AddressOf IsosurfaceDetailing_Click), True))
        qug(My.Resources.UI_Strings.str_Geometry_Debug, quc(My.Resources.UI_Strings.str_Isosurface_Rings, New ButtonActionHandler(AddressOf IsosurfaceRings_Click), True))

        Return buttons
    End Function

    Private Sub IsosurfaceDetailing_Click(ByVal sender As Object, ByVal e As EventArgs)
        qtz(sender)
        panel_preview.Controls.Clear()

        If _global.ActiveProject IsNot Nothing AndAlso _global.ActiveProject.ActiveScenario IsNot Nothing AndAlso
            _global.ActiveProject.ActiveScenario.ActiveRingSet IsNot Nothing AndAlso _global.ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing IsNot Nothing Then

            ' This opens the isosurface form for the single selected ring. IsosurfaceRings_Click
            ' opens the same form type for the whole active ring set.
            Using isosurfaceForm = New IsosurfaceRingsForm(_global, _global.ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing)
                qty(isosurfaceForm)
            End Using
        End If
    End Sub

    Private Sub IsosurfaceRings_Click(ByVal sender As Object, ByVal e As EventArgs)
        qtz(sender)
        panel_preview.Controls.Clear()

        ' No selected ring is needed here, only an active ring set.
        If _global.ActiveProject Is Nothing OrElse _global.ActiveProject.ActiveScenario Is Nothing OrElse
            _global.ActiveProject.ActiveScenario.ActiveRingSet Is Nothing Then
            Return
        End If

        Using isosurfaceForm = New IsosurfaceRingsForm(_global, _global.ActiveProject.ActiveScenario.ActiveRingSet)
            qty(isosurfaceForm)
        End Using
    End Sub

    Private Function CreateConnectionsDebugButtons() As List(Of ButtonItem)
        Dim buttons As List(Of ButtonItem) = New List(Of ButtonItem)

        ' Each entry pairs a localized caption with one of the handlers qrz, qsa, qsb, qry, qrx
        ' and qsc.
        qug(My.Resources.UI_Strings.str_Connections_Debug, quc(My.Resources.UI_Strings.str_Triggers_LimitingDist, New ButtonActionHandler(AddressOf qrz), True))
        qug(My.Resources.UI_Strings.str_Connections_Debug, quc(My.Resources.UI_Strings.str_Triggers_BoosterCharged, New ButtonActionHandler(AddressOf qsa), True))
        qug(My.Resources.UI_Strings.str_Connections_Debug, quc(My.Resources.UI_Strings.str_Triggers_BoosterCreated, New ButtonActionHandler(AddressOf qsb), True))
        qug(My.Resources.UI_Strings.str_Connections_Debug, quc(My.Resources.UI_Strings.str_Send_to_Database, New ButtonActionHandler(AddressOf qry), True))
        qug(My.Resources.UI_Strings.str_Connections_Debug, quc(My.Resources.UI_Strings.str_Debug_INITIATEADJACENT, New ButtonActionHandler(AddressOf qrx), True))
        qug(My.Resources.UI_Strings.str_Connections_Debug, quc(My.Resources.UI_Strings.str_Debug_CONTINUETIMEOFDETONATION, New ButtonActionHandler(AddressOf qsc), True))

        Return buttons
    End Function

    ''' <summary>
    ''' One row of the charge import file: the hole it charges, the charge from X to Y along the
    ''' hole (Z as read), and the explosive's name.
    ''' </summary>
    Private Class mo
        ''' <summary>
        ''' Key used to group rows under their ring. Holes are matched against ringHole.Id during
        ''' import.
        ''' </summary>
        Public ReadOnly Property Hole As String
        Public ReadOnly Property ChargeFrom As Double
        Public ReadOnly Property ChargeTo As Double
        Public ReadOnly Property Z As Double
        Public ReadOnly Property Explosive As String

        Public Sub New(hole As String, x As Double, y As Double, z As Double, explosive As String)
            Me.Hole = hole
            ' ChargeFrom takes the HOLEX column value and ChargeTo the HOLEY column value. Z and
            ' Explosive are stored but not read by the import.
            ChargeFrom = x
            ChargeTo = y
            Me.Z = z
            Me.Explosive = explosive
        End Sub
    End Class

End Class
