' Debug form behind several development tools: a numeric delimited textbox test, Datamine ring
' import and export, charge import from CSV, and launchers for other forms and the mesh-selection
' state. Ring import builds a new scenario, a CAD path and a ring set, and makes them active in
' _global.ActiveProject. Export and charge import then work on whatever ring set is active, so
' they only have data after an import or another way of setting ActiveScenario and ActiveRingSet.
' All user feedback goes to OutputTextbox or message boxes.
Option Explicit On

Imports System.IO

Imports UU_IO
Imports UUBase.Common
Imports CalteNor.Form
Imports UU_CAD
Imports CalteNor
Imports CalteNor.States
Imports UU_IO.Datamine
Imports UU_IO.Datamine.Computations
Imports UU_IO.Datamine.Readers
Imports UU_IO.Datamine.Writers
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Geometry
Imports UUBase.Data.Core.Files
Imports UUBase.Data.Core
Imports CalteNor.States.SelectMesh

Imports Serilog

Partial Public Class DebugForm
    Inherits ChildFormSuperClass

    ''' <summary>
    ''' Viewport enabled when a mesh-selection state is started from this form.
    ''' </summary>
    Private CADViewportControl1 As CADViewportControl
    ''' <summary>
    ''' Repository used by charge import to fall back to its first explosive when the loading
    ''' parameters have none.
    ''' </summary>
    Private _RepositoryService As CompressedFlatFileRepositoryService

#Region "Setup"

    ''' <summary>
    ''' Sets up the numeric textbox test: rounding, allowed range, sample values and a metre/foot
    ''' unit converter.
    ''' </summary>
    Private Sub setupNumericDisplayedTextbox()

        Const roundingOption As Int32 = 3

        ' roundingOption is a constant, so only Case 3 ever runs; other cases would have to be
        ' added as new Case branches.
        Select Case roundingOption

            Case 3
                NumericDelimitedTextBox1.RoundingProvider = New Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.RoundToNearestNumber, 0.01)
                NumericDelimitedTextBox1.MinMaxCompare = New CalteNor.Common.BindingComponents.DoubleDelimitedMinMaxComparer(-10, 10)

        End Select

        NumericDelimitedTextBox1.Values = New List(Of Double)({1.2345, 2.345, 3.333})
        NumericDelimitedTextBox1.Units = New UUBase.Common.Math.Units.LengthConverter(UUBase.Common.Math.Units.Length.Unit.Meter, UUBase.Common.Math.Units.Length.Unit.Foot)
        NumericDelimitedTextBox1.DisplayBaseUnits = True

        ' Setting Checked raises CheckedChanged if the value changes, which calls
        ' UpdateUnits(True) through the handler below.
        CheckBoxX1.Checked = True

    End Sub


    Private Sub NumericDelimitedTextBox1_Validated(sender As Object, e As EventArgs) Handles NumericDelimitedTextBox1.Validated

        Dim test = String.Join(" ", NumericDelimitedTextBox1.Values)

        ' The label shows the rounded values joined by single spaces, not the raw values the user
        ' typed.
        Me.NumericDelimitedTextBox_Label.Text = String.Join(" ", NumericDelimitedTextBox1.RoundedValues)

    End Sub

    Private Sub CheckBoxX1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxX1.CheckedChanged
        NumericDelimitedTextBox1.UpdateUnits(CheckBoxX1.Checked)
    End Sub

    Private Sub ImportRingsButton_Click(sender As Object, e As EventArgs) Handles ImportRingsButton.Click
        ImportRings()
    End Sub

    ''' <summary>
    ''' Reads a Datamine ring file and builds a new scenario holding one CAD path through the ring
    ''' origins and one ring set with one RingEntity per Datamine ring.
    ''' </summary>
    Private Sub ImportRings()
        Dim filePath As String = Common.UserPrompts.OpenFileDialogPrompt(Me,
                                                                      "Select Datamine File",
                                                                      String.Format("Datamine Files (*{0})|*{0}|All Files (*.*)|*.*", ProjectConstants.Mesh_DatamineFileExtension),
                                                                      String.Empty)

        ' File.Exists is false for an empty or cancelled path, so cancelling the dialog does
        ' nothing.
        If IO.File.Exists(filePath) Then
            Dim rdr As DatamineRingReader = New DatamineRingReader(filePath, Nothing)

            rdr.Read()

            ' The loop body ends with Exit While, so it runs at most once; it works as a guard
            ' that skips everything when the reader produced no rings.
            While Not (rdr.Rings Is Nothing OrElse rdr.Rings.Count = 0)

                ' A fresh scenario is added and made active first, so the import never mixes with
                ' rings already in the project.
                Dim newScenario As Scenario = New Scenario("Imported Scenario")
                _global.ActiveProject.Scenarios.Add(newScenario)
                _global.ActiveProject.ActiveScenario = newScenario

                'join all points of a datamine path into a piecewiselinearpath.

                Dim dataminePath = ImportRings_datamineRingsToPiecewiseLinearPath(rdr.Rings)


                'now we need to make a path:
                Dim meshPath = New AegisPath(dataminePath.points, calmeZo.Utilities.Colors.ColorWheel.GetNextColor, "Imported mesh", filePath)
                ' The path has one vertex per ring origin, in the reader's ring order, and the
                ' ring set below is built along it.
                _global.ActiveProject.CADPaths.Add(meshPath)

                'Now that we have a path, set up a ringset:
                Dim rs = New RingSet("Imported Ringset", RingSet.SourceType.Imported, filePath, meshPath, _global.ActiveProject.Drill)

                rs.Visible = True
                newScenario.RingSets.Add(rs)
                newScenario.ActiveRingSet = rs

                'Ok, now create the RingEntities based on the datamine rings.

                For Each datRing In rdr.Rings

                    OutputTextbox.AppendText(String.Format("Ring: {0}{1}", datRing.Name, Environment.NewLine))

                    ' Datamine angles are in degrees and are turned into radians; the azimuth is
                    ' shifted by a quarter turn and the dip is measured from the vertical, e.g.
                    ' azimuth 90 and dip 0 give angles pi and pi/2.
                    Dim unitDirectionVector_ = Math.Geometry.Vector3.CreateNormalVector(datRing.Azimuth * System.Math.PI / 180.0 + System.Math.PI / 2, System.Math.PI / 2 - datRing.Dip * System.Math.PI / 180.0)
                    Dim plane = New Math.Geometry.Plane3(datRing.Origin, unitDirectionVector_)
                    Dim ring = New Core.Ring()
                    ring.plane = plane
                    ring.Id = datRing.Name

                    For Each datHole In datRing.Holes

                        Dim coordinates = New List(Of Math.Geometry.Point3)

                        ' Points are sorted by their index so the hole polyline follows point
                        ' numbering rather than file order.
                        datHole.Value.Points.Sort(Function(p1, p2) p1.index.CompareTo(p2.index))

                        For Each holePoint In datHole.Value.Points
                            coordinates.Add(New Math.Geometry.Point3(holePoint.x, holePoint.y, holePoint.z))
                        Next

                        ring.Holes.Add(Core.HoleFactory.NewHoleFromPolyline(datHole.Value.Name, coordinates, 0.05, False, String.Empty, False))

                        ' The ring origin is added once per ring as its pivot point, even though
                        ' this runs for each hole; a ring with no holes gets no pivot point.
                        If Not ring.PivotPoints.Contains(datRing.Origin) Then
                            ring.PivotPoints.Add(datRing.Origin)
                        End If

                    Next

                    ' Each entity is assigned the project's drilling, loading and priming
                    ' parameter objects, and geometry is refreshed after all flags are set.
                    Dim re = New RingEntity(ring)
                    re.DrillingParameters = _global.ActiveProject.DrillingParameters
                    re.LoadingParameters = _global.ActiveProject.LoadingParameters
                    re.PrimingParameters = _global.ActiveProject.PrimingParameters
                    re.Visible = True
                    re.Downholes = True
                    re.ManuallyUpdateHoleLocked(True)
                    re.notifyGeometryChange()

                    rs.RingEntities.Add(re)

                Next

                ' Selects the first ring so the new ring set has a current ring when shown.
                If rs.RingEntities.Count > 0 Then
                    rs.SelectedRing = rs.RingEntities.First
                End If

                Exit While
            End While

        End If

    End Sub

    ''' <summary>
    ''' Returns Nothing for a null or empty list; otherwise a path with one point per ring origin,
    ''' e.g. three rings give a three-vertex path.
    ''' </summary>
    Private Function ImportRings_datamineRingsToPiecewiseLinearPath(Rings As List(Of DatamineRing)) As PiecewiseLinearPath3

        If Rings Is Nothing OrElse Rings.Count = 0 Then
            Return Nothing
        Else

            Dim CollectionOfPoints As List(Of Math.Geometry.Point3) = New List(Of Math.Geometry.Point3)

            For Each datRing In Rings
                CollectionOfPoints.Add(datRing.Origin)
            Next

            Return New PiecewiseLinearPath3(CollectionOfPoints)

        End If

    End Function

    Private Sub ExportToDmFormatButton_Click(sender As Object, e As EventArgs) Handles ExportToDmFormatButton.Click
        ExportDmFormat()

    End Sub

    ''' <summary>
    ''' Flattens the active ring set into one Datamine row per hole point, then asks for a file and
    ''' writes the rows.
    ''' </summary>
    Private Sub ExportDmFormat()

        OutputTextbox.Clear()

        If _global.ActiveProject Is Nothing Then
            OutputTextbox.Text = "No active project."
            Exit Sub
        End If

        If _global.ActiveProject.ActiveScenario Is Nothing Then
            OutputTextbox.Text = "No active scenario."
            Exit Sub
        End If

        If _global.ActiveProject.ActiveScenario.ActiveRingSet Is Nothing Then
            OutputTextbox.Text = "No active ring set."
            Exit Sub
        End If

        ' This list is only checked for emptiness; the rows come from the active ring set alone.
        Dim ringSets = _global.ActiveProject.ActiveScenario.RingSets.ToList()

        If ringSets Is Nothing OrElse ringSets.Count = 0 Then
            OutputTextbox.Text = "No ring sets to export."
            Exit Sub
        End If

        Dim activeRingSet = _global.ActiveProject.ActiveScenario.ActiveRingSet

        If activeRingSet.RingEntities Is Nothing OrElse
            activeRingSet.RingEntities.Count = 0 Then
            OutputTextbox.Text = "Nothing to export."

            Exit Sub
        Else
            OutputTextbox.Text = "Exporting"
        End If

        Dim rows = New List(Of DatamineRingWriter.DatamineRingRows)

        ' RING counts rings from 1, PVALUE counts holes across all rings, HOLE restarts at 1 in
        ' each ring and PTN restarts at 1 in each hole; with rings of 3 and 2 holes, the second
        ' ring's first hole gets RING 2, HOLE 1, PVALUE 4.
        Dim ringcounter As Integer = 1
        Dim holecounter As Integer = 1

        For Each entity As RingEntity In activeRingSet.RingEntities
            Dim holecounterInRing As Integer = 1

            For Each hole As Core.Hole In entity.Ring.Holes
                Dim pointCounterWithinHole As Integer = 1
                For Each pt In hole.Polyline.Points

                    Dim row As DatamineRingWriter.DatamineRingRows

                    row = New DatamineRingWriter.DatamineRingRows

                    ' Reverses the quarter-turn azimuth shift and converts to degrees, e.g. an
                    ' entity azimuth of pi gives 90.
                    row.AZIMUTH = (entity.Azimuth - System.Math.PI / 2) * 180.0 / System.Math.PI

                    'Ring dip is calculated so that dip = 0 is pointing straight down.
                    row.DIP = (entity.Dump + System.Math.PI / 2) * 180.0 / System.Math.PI

                    ' Every point row repeats its ring's reference point as the origin columns.
                    row.XORIG = entity.ReferencePoint.x
                    row.YORIG = entity.ReferencePoint.y
                    row.ZORIG = entity.ReferencePoint.z

                    row.PVALUE = holecounter
                    row.RING = ringcounter
                    row.HOLE = holecounterInRing
                    row.XP = pt.x
                    row.YP = pt.y
                    row.ZP = pt.z
                    row.PTN = pointCounterWithinHole

                    rows.Add(row)

                    pointCounterWithinHole = pointCounterWithinHole + 1
                Next

                holecounterInRing = holecounterInRing + 1
                holecounter = holecounter + 1
            Next

            ringcounter = ringcounter + 1
        Next

        ' Rows are built before the prompt, so cancelling discards them and writes nothing.
        Dim filePath As String = Common.UserPrompts.SaveFileDialogPrompt(Me, "Export To Datamine Dm Format", String.Format("Datamine Coordinate Transformed Mesh File (*{0})|*{0}", ProjectConstants.Mesh_DatamineFileExtension))

        If Not String.IsNullOrEmpty(filePath) Then
            Dim UseMetric As Boolean = _global.ActiveProject.Metric

            ' Metric projects write coordinates unscaled; otherwise the writer gets the
            ' metre-to-foot factor.
            Dim factor = If(UseMetric, 1, Units.Length.Convert(1, Units.Length.Unit.Meter, Units.Length.Unit.Foot))

            Dim writer = New DatamineRingWriter(filePath, rows, factor)

            writer.write()


            OutputTextbox.Text = "Export Complete."

        End If

    End Sub

    Private Sub CopyHoles2Button_Click(sender As Object, e As EventArgs) Handles CopyHoles2Button.Click
        CopyHoles2()

    End Sub

    Private Sub CopyHoles2()

        Dim copyForm = New CopyActiveRing2(_global, False)

        CType(copyForm, Form).Show(Me)

    End Sub

    Private Sub ImportChargesFromCsvButton_Click(sender As Object, e As EventArgs)

        ImportChargesFromCsv()

    End Sub

    ''' <summary>
    ''' Reads charge intervals from a CSV file and adds one charge per row to matching holes of the
    ''' active ring set; does nothing without an active ring set holding rings.
    ''' </summary>
    Private Sub ImportChargesFromCsv()

        If _global.ActiveProject Is Nothing OrElse
            _global.ActiveProject.ActiveScenario Is Nothing OrElse
            _global.ActiveProject.ActiveScenario.ActiveRingSet Is Nothing OrElse
            _global.ActiveProject.ActiveScenario.ActiveRingSet.RingCount = 0 Then
            Exit Sub
        End If

        If _global.ActiveProject.LoadingParameters Is Nothing Then
            MessageBox.Show(Me, "Please import data to the loading parameters dialog.")
            Exit Sub
        End If

        Dim explosive As Core.Explosive

        ' Charges use the project's explosive, or the repository's first explosive when none is
        ' set.
        If _global.ActiveProject.LoadingParameters.Explosive Is Nothing Then

            explosive = _RepositoryService.Explosives.Items.First
        Else
            explosive = _global.ActiveProject.LoadingParameters.Explosive
        End If

        Dim chargeCsvPath = Aegis.Common.UserPrompts.OpenFileDialogPrompt(CType(Me, Control), "Import CSV file with charge data", "CSV Files (*.csv)|*.csv|All Files (*.*)|*.*", String.Empty)

        If IO.File.Exists(chargeCsvPath) Then
            Using parser As Microsoft.VisualBasic.FileIO.TextFieldParser = New Microsoft.VisualBasic.FileIO.TextFieldParser(chargeCsvPath)

                parser.TextFieldType = FileIO.FieldType.Delimited
                parser.Delimiters = {","}
                ' Lines starting with an opening parenthesis are skipped as comments, and fields
                ' are split on commas with whitespace trimmed.
                parser.CommentTokens = {"("}
                parser.TrimWhiteSpace = True

                'lines as stored in the file
                Dim rowsperline As Dictionary(Of String, Dictionary(Of String, List(Of ChargeRow))) = New Dictionary(Of String, Dictionary(Of String, List(Of ChargeRow)))

                Dim lookup As Dictionary(Of String, Integer) = New Dictionary(Of String, Integer)

                ' True until the first record has been read; that record is taken as the header
                ' row, mapping each trimmed, upper-cased name to its column, with the last column
                ' winning when names repeat.
                Dim HeadersParsed As Boolean = True

                While Not parser.EndOfData

                    Try
                        Dim values = parser.ReadFields()

                        If HeadersParsed Then
                            For i = 0 To values.Count - 1
                                lookup(values(i).Trim.ToUpper) = i
                            Next
                            HeadersParsed = False

                            Continue While
                        End If

                        'data is stored with rings as index, plus hole value as further index.

                        Dim RingId As String = values(lookup("RINGID"))
                        ' Columns RINGID, RING, X, Y, Z and HOLEID must be present in the header,
                        ' or the lookup throws; only malformed lines are caught and skipped.
                        Dim RingName As String = values(lookup("RING"))

                        ' Blank or unparsable coordinates become 0 instead of skipping the row.
                        Dim Xp As Double = readNum(values(lookup("X")), 0)
                        Dim Yp As Double = readNum(values(lookup("Y")), 0)
                        Dim Zp As Double = readNum(values(lookup("Z")), 0)
                        Dim Rp As String = values(lookup("HOLEID"))

                        Dim row As ChargeRow = New ChargeRow(RingName, Xp, Yp, Zp, Rp)

                        ' Rows are grouped by ring id, then by hole, so each hole can take several
                        ' charge rows.
                        If Not rowsperline.ContainsKey(RingId) Then
                            rowsperline(RingId) = New Dictionary(Of String, List(Of ChargeRow))
                        End If

                        If Not rowsperline(RingId).ContainsKey(row.Hole) Then
                            rowsperline(RingId)(row.Hole) = New List(Of ChargeRow)
                        End If

                        rowsperline(RingId)(row.Hole).Add(row)

                    Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
                        'continue.
                    End Try
                End While

                'Note: this function applies the imported data. It is split up in two pieces here, for debuggin'.

                For Each rs In _global.ActiveProject.ActiveScenario.ActiveRingSet.RingEntities
                    ' A ring entity matches when its Id equals a RINGID value; holes then match on
                    ' their Id, and rings without holes are skipped.
                    If rowsperline.ContainsKey(rs.Id) AndAlso RingEntityCalculations.GetHoleCount(rs) > 0 Then

                        For Each hole In rs.Ring.Holes

                            If rowsperline(rs.Id).ContainsKey(hole.Id) Then

                                Dim data = rowsperline(rs.Id)(hole.Id)

                                For Each item In data

                                    ' Each charge is the section of the hole polyline between the
                                    ' row's ChargeTo and ChargeFrom values.
                                    Dim holeSubPath As Geometry.Polyline = hole.Polyline.CloneSection(item.ChargeTo, item.ChargeFrom)

                                    Dim newCharge As Core.Charge = New Core.Charge(holeSubPath, explosive, hole.Radius)

                                    ' Charges of 0.001 or shorter are dropped.
                                    If newCharge.length > 0.001 Then

                                        hole.addCharge(newCharge)

                                    End If
                                Next

                            End If

                        Next

                    End If

                    ' Called for every ring entity in the active set, whether or not it matched
                    ' any CSV data.
                    rs.notifyGeometryChange()
                Next

            End Using
        End If

    End Sub

    ''' <summary>
    ''' Returns defaultval for null, empty or unparsable text; parsing uses the current culture, so
    ''' "abc" with default 0 gives 0.
    ''' </summary>
    Private Function readNum(rawpoint As String, defaultval As Double) As Double

        If String.IsNullOrEmpty(rawpoint) Then
            Return defaultval
        Else
            Dim parsed As Double = 0.0F

            If Double.TryParse(rawpoint, parsed) Then
                Return parsed
            Else
                Return defaultval
            End If
        End If
    End Function


    Private Sub ButtonBulkOp_Click(sender As Object, e As EventArgs) Handles ButtonBulkOp.Click

        Dim bulkForm = New BulkOpForm(_global, BulkOpForm.ContextLevel.Scenario)

        CType(bulkForm, Form).Show(Me)

    End Sub

    ''' <summary>
    ''' Starts interactive selection of one mesh: the shared SelectMeshState is reset and configured
    ''' before it is pushed, then this form hides so the user can pick in the viewport.
    ''' </summary>
    Private Sub SplitMeshSubButton_Click(sender As Object, e As EventArgs) Handles SplitMeshSubButton.Click
        ' Splitting Mesh here....

        SelectMeshState.getInstance().SelectionSet.Clear()

        SelectMeshState.getInstance().Message = "Please select mesh for editing"
        SelectMeshState.getInstance().DesiredNumberOfMeshes = 1

        _StateManager.push(SelectMeshState.getInstance())

        ' SplitMeshState_StateEnded is subscribed after the push and receives the end of the
        ' selection.
        AddHandler _StateManager.StateEnded, AddressOf SplitMeshState_StateEnded

        CADViewportControl1.Enabled = True

        Me.Visible = False

    End Sub

    ''' <summary>
    ''' Same setup as SplitMeshSubButton_Click, but SplitMeshButtonState_StateEnded is the handler
    ''' called when selection ends.
    ''' </summary>
    Private Sub SplitMeshButton_Click(sender As Object, e As EventArgs)

        SelectMeshState.getInstance().SelectionSet.Clear()

        SelectMeshState.getInstance().Message = "Please select mesh for editing"
        SelectMeshState.getInstance().DesiredNumberOfMeshes = 1

        _StateManager.push(SelectMeshState.getInstance())

        AddHandler _StateManager.StateEnded, AddressOf SplitMeshButtonState_StateEnded

        CADViewportControl1.Enabled = True

        Me.Visible = False

    End Sub


#End Region

End Class
