Imports calmeZo.GlobalResources
Imports calmeZo.UI.Controls
Imports calmeZo.UI.Controls.Dialogs
Imports calmeZo.Utilities.Strings
Imports UU_IO
Imports UUBase.Common.Core
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Math.Geometry
Imports UUBase.Data.Core
Imports UUBase.Extensions

''' <summary>
''' Imports a ring file chosen by the user into the active project, creating one CAD path and one
''' ring set per file.
''' </summary>
Public Class ImportRings
    Private importScenario As Scenario
    Private settings As GlobalSettings
    Private Const KeyLastPath As String = "ImportRings - Last Path"
    Private ownerControl As Control
    Private filePath As String
    Private isMetric As Boolean
    Private currentExplosive As Explosive

    ''' <summary>Rings read from a file into the scenario; owner parents the dialogs.</summary>
    Public Sub New(ByVal settings As GlobalSettings, ByVal scenario As Scenario, ByVal owner As Control)
        Me.settings = settings
        importScenario = scenario
        ownerControl = owner
    End Sub


    Private Function ImportFile(ByVal path As String, ByVal newMetric As Boolean) As Dialogs.CustomActionResult
        Me.filePath = path
        isMetric = newMetric

        Dim errorList As List(Of Tuple(Of Integer, String))

        Try
            errorList = Importring()
            ' Row errors are shown in a non-modal form, and the import still returns success.
            If errorList.Any Then
                Dim form2 As ImportRingsErrorForm = New Aegis.ImportRingsErrorForm(errorList)
                form2.Show(Me.ownerControl)
            End If
        Catch ex As UU_IO.Datamine.Readers.DatamineRingReader.InvalidRingFileFormatException
            MessageBox.Show(My.Resources.UI_Strings.str_The_file_does_not_contain_valid_ring, My.Resources.UI_Strings.str_Invalid_File, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return New Dialogs.CustomActionResult(False)
        Catch ex As UU_IO.Datamine.Readers.CSVRingReader.InvalidRingFileFormatException
            MessageBox.Show(My.Resources.UI_Strings.str_The_file_does_not_contain_valid_ring, My.Resources.UI_Strings.str_Invalid_File, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return New Dialogs.CustomActionResult(False)
        Catch ex As InvalidCastException
            MessageBox.Show(ex.Message, My.Resources.UI_Strings.str_Invalid_File, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return New Dialogs.CustomActionResult(False)
        End Try

        Return New Dialogs.CustomActionResult(True)
    End Function

    ''' <summary>
    ''' Presents a dialog to allow the user to open a ring file
    ''' </summary>
    Public Sub Show()

        Dim fileFilter = My.Resources.UI_Strings.str_Common_csv_dm_csv_dm_CSV_csv_csv

        Dim initialDirectory As String = String.Empty

        If settings.StringMap.ContainsKey(KeyLastPath) Then initialDirectory = settings.StringMap(KeyLastPath)

        ' ImportFile sets filePath. If it never ran, filePath keeps its earlier value, and the
        ' check below saves a directory only for an existing file.
        DialogFactory.FileNameUnitsDialog(Localizable.Forms.Import.Rings.str_Import_Rings, Localizable.Forms.Import.Rings.str_File_to_import, Localizable.Common.str_Metric, Localizable.Common.str_Imperial, Localizable.Common.str_Units_, settings.ActiveProject.Metric, fileFilter, initialDirectory, AddressOf ImportFile, AddressOf ShowHelp)

        'Remember the directory of the imported file
        If Not System.IO.File.Exists(filePath) Then Return

        Dim lastDirectory As String = System.IO.Path.GetDirectoryName(filePath)

        If settings.StringMap.ContainsKey(KeyLastPath) Then
            settings.StringMap(KeyLastPath) = lastDirectory
        Else
            settings.StringMap.Add(KeyLastPath, lastDirectory)
        End If
    End Sub

    Private Sub CreateNewPolylineRingsWithExplosivesForProject(ByVal key As String, ByVal rings As IEnumerable(Of UU_IO.Datamine.DatamineRing))
        If rings Is Nothing OrElse rings.Count = 0 Then Return

        Dim path As PiecewiseLinearPath3

        'Check if there is a scenario Import holes rings, else create one
        'If does not exist then create and add to the project
        If (importScenario Is Nothing) Then
            ' The scenario is kept on this instance, so later imports through it add ring sets to
            ' the same scenario instead of creating another.
            importScenario = New Scenario(My.Resources.UI_Strings.str_Import_Holes_and_Rings)
            settings.ActiveProject.Scenarios.Add(importScenario)
            settings.ActiveProject.ActiveScenario = importScenario
        End If

        'Create a new polyline ring for the loaded ring
        path = createRingPolyline(rings)

        'Create a CADPath for the rings then add it to the project
        Dim newCad As New AegisPath(path.points, calmeZo.Utilities.Colors.ColorWheel.GetNextColor(), key, key)
        ' The drill is chosen after the CAD path and before the ring set, which is built with the
        ' project drill.
        settings.ActiveProject.CADPaths.Add(newCad)

        'Set the drill
        setProjectDrillInformation(rings)

        ' Defaults are written only for parameter sets the project lacks; existing sets are left
        ' unchanged.
        If settings.ActiveProject.DrillingParameters Is Nothing Then
            settings.ActiveProject.DrillingParameters = New UUBase.RingGeneration.DrillingParameters
            With settings.ActiveProject.DrillingParameters
                .ExtendToBreakthrough = False
                .HoleRadius = 0.05
                .IgnoreContacts = False
                .IntervalOffset = 0
                .IntervalWidth = 1
                .Rotation = 0
                .Spacing = 1
                .UseInterval = False
                .UseOffsetLine = False
                .UseTrueBurdens = False
                .UseTrueOffset = False
                ' Hole angles range from −90° to +90°.
                .MinAngle = -Math.PI / 2
                .MaxAngle = Math.PI / 2
                .MaxHoleLength = 60
                .MinHoleLength = 1.5
                .MinCollarSpacing = 0.25
                .OffsetToContact = 0
                .ParallelHoles = True
            End With
        End If
        If settings.ActiveProject.LoadingParameters Is Nothing Then
            settings.ActiveProject.LoadingParameters = New UUBase.RingGeneration.LoadingParameters
            With settings.ActiveProject.LoadingParameters
                .Explosive = Nothing
                .ChargeRadius = 0.05
                .Decked = False
                .LoadingDelta = 1
                .MaximumChargeLength = 1
                .MinChargeLength = 1
                .MinCollarLength = 2
                .MinimumInertDeckLength = 1
                .PlugDistance = 1
                .Staggered = True
            End With
        End If
        If settings.ActiveProject.PrimingParameters Is Nothing Then
            settings.ActiveProject.PrimingParameters = New UUBase.RingGeneration.PrimingParameters
            With settings.ActiveProject.PrimingParameters
                ' ElementAtOrDefault gives Nothing when the repository has no detonators or
                ' primers.
                .Detonator = settings.ActiveRepository.Detonators.Items.ElementAtOrDefault(0)
                .Primer = settings.ActiveRepository.Primers.Items.ElementAtOrDefault(0)
                .DistanceToEndOfCharge = 0.5
                .MaxPrimerSpacing = 15
                .MinimumDistanceToVoid = 0.5
                .NumberOfDetonators = 1
                .NumberOfPrimers = 1
            End With
        End If

        Dim rs = New RingSet(key, RingSet.SourceType.Imported, key, newCad, settings.ActiveProject.Drill)
        rs.Visible = True
        importScenario.RingSets.Add(rs)

        'Create a ring for each datamine ring
        For Each datamineRing As UU_IO.Datamine.DatamineRing In rings

            ' createRing sets currentExplosive. Because the project's and the loading parameters'
            ' explosives are filled only while empty, they take their value from the first ring.
            Dim r As UUBase.Common.Core.Ring = createRing(datamineRing)

            'Give the project and its loading parameters an explosive
            If settings.ActiveProject.Explosive Is Nothing Then settings.ActiveProject.Explosive = currentExplosive
            If settings.ActiveProject.LoadingParameters IsNot Nothing AndAlso settings.ActiveProject.LoadingParameters.Explosive Is Nothing Then settings.ActiveProject.LoadingParameters.Explosive = currentExplosive

            Dim entity = CreateRingEntity(r)
            rs.RingEntities.Add(entity)

        Next

        ' An empty ring set keeps no selected ring.
        If rs.RingEntities.Count > 0 Then
            rs.SelectedRing = rs.RingEntities.First
        End If

    End Sub

    ''' <summary>
    ''' Sets a drill only when the project has none, and tries drills in this order. First, a drill
    ''' whose name equals the first ring's drill name, ignoring case. Second, a drill whose dump
    ''' convention turns the first ring's dip minus 90° into a value within 0.1 of that ring's dump;
    ''' dip 60° is tested as −30°, about −0.524 rad. Otherwise the first drill is used. Only
    ''' rings(0) is examined. Every fallback reads ItemIDs(0), so the provider must hold at least
    ''' one drill.
    ''' </summary>
    Private Sub setProjectDrillInformation(ByVal rings As IEnumerable(Of UU_IO.Datamine.DatamineRing))
        'If there is already a drill set on the project, skip this step
        If settings.ActiveProject.Drill IsNot Nothing Then Return

        'Attempt to find an existing drill using file information
        Dim drillName As String

        'If the ring dictionary is missing drill information, set the first drill in the system as the projects drill 
        'and exit the subroutine
        If String.IsNullOrEmpty(rings(0).DrillRingName) Then
            settings.ActiveProject.Drill = settings.DrillProvider.GetItem(settings.DrillProvider.ItemIDs(0))
            Return
        Else
            drillName = rings(0).DrillRingName
        End If

        For Each id In settings.DrillProvider.ItemIDs
            Dim drill = settings.DrillProvider.GetItem(id)
            If String.Equals(drill.Name, drillName, StringComparison.InvariantCultureIgnoreCase) Then
                settings.ActiveProject.Drill = drill
                Return
            End If
        Next

        'If not, continue to try and find a match using dip vs dump
        For Each id In settings.DrillProvider.ItemIDs

            'Get a new drill from the provider
            Dim refRing = settings.DrillProvider.GetItem(id)

            'Convert the ring dip to radians and format it with the drill's dump convention
            Dim dump = refRing.DumpAngularConvention.ConvertRotationRadianToRotationFormat((rings(0).Dip - 90).ToRadian(), True, Nothing, False).ExtractDouble()

            'Get the dump from the ring
            Dim dip = rings(0).Dump.ExtractDouble()

            'If the dump and dip match (0.1 tolerance) then set the project drill
            If (dump.EffectivelyEquals(dip, 0.1)) Then
                settings.ActiveProject.Drill = settings.DrillProvider.GetItem(id)
                Return
            End If
        Next

        'Otherwise use the first drill in the dictionary
        settings.ActiveProject.Drill = settings.DrillProvider.GetItem(settings.DrillProvider.ItemIDs(0))
    End Sub

    ''' <summary>
    ''' Maps each charge name to an explosive, matching by name first.
    ''' </summary>
    Private Function createExplosiveLookUp(ByVal charges As IEnumerable(Of UU_IO.Datamine.DeswikCharge)) As Dictionary(Of String, Explosive)

        ' Blank names are dropped, and Distinct compares names case-sensitively, while matching
        ' against explosives ignores case.
        Dim explosiveLookup As New Dictionary(Of String, Explosive),
            names As IEnumerable(Of String) = From chargeItem In charges Where Not String.IsNullOrWhiteSpace(chargeItem.Name)
                                      Select chargeItem.Name Distinct

        'Return empty lookup if charges do not contain explosives
        If names.Count = 0 Then Return explosiveLookup

        'Attempt to find explosive with matching name
        For Each name In names
            For Each id In settings.ExplosiveProvider.ItemIDs

                'Get explosive with matching name add it to the lookup dictionary
                Dim ex = settings.ExplosiveProvider.GetItem(id)
                If String.Equals(ex.Name, name, StringComparison.InvariantCultureIgnoreCase) Then
                    explosiveLookup.Add(name, ex)
                    Exit For
                End If
            Next

            'If no explosive is found, add a random explosive to the lookup dictionary
            If Not explosiveLookup.Keys.Contains(name) Then
                For Each id In settings.ExplosiveProvider.ItemIDs
                    Dim e = settings.ExplosiveProvider.GetItem(id)

                    ' An unmatched name takes the first explosive not yet used by another name, so
                    ' distinct names stay on distinct explosives. If every explosive is taken, the
                    ' name gets no entry.
                    If Not explosiveLookup.Values.Contains(e) Then
                        explosiveLookup.Add(name, e)
                        Exit For
                    End If
                Next
            End If
        Next

        Return explosiveLookup
    End Function

    Private Function Importring() As List(Of Tuple(Of Integer, String))
        Dim errorList As List(Of Tuple(Of Integer, String)),
            output As IEnumerable(Of UU_IO.Datamine.DatamineRing) = Nothing

        ' A missing file is raised as InvalidCastException, so ImportFile shows it as an
        ' invalid-file message.
        If Not System.IO.File.Exists(filePath) Then Throw New InvalidCastException

        errorList = New List(Of Tuple(Of Integer, String))

        ' The Datamine and CSV extension tests both ignore case.
        If filePath.EndsWith(ProjectConstants.Mesh_DatamineFileExtension, StringComparison.InvariantCultureIgnoreCase) Then

            'Set Ring Reader to read Imperial Distances and convert to Metric when the file is not metric
            Dim rd As New UU_IO.Datamine.Readers.DatamineRingReader(filePath, If(isMetric, Nothing, New UUBase.Common.Math.Units.LengthConverter(UUBase.Common.Math.Units.Length.Unit.Meter, UUBase.Common.Math.Units.Length.Unit.Foot)))

            rd.Read()
            output = rd.Rings

        ElseIf filePath.EndsWith("csv", StringComparison.InvariantCultureIgnoreCase) Then

            'Set Ring Reader to read Imperial Distances and convert to Metric when the file is not metric
            Dim rd As New UU_IO.Datamine.Readers.CSVRingReader(filePath, If(isMetric, Nothing, New UUBase.Common.Math.Units.LengthConverter(UUBase.Common.Math.Units.Length.Unit.Meter, UUBase.Common.Math.Units.Length.Unit.Foot)))

            rd.Read()
            output = rd.Rings
            ' Only the CSV reader reports row errors, so Datamine imports return an empty list.
            errorList.AddRange(rd.Errors)
        End If

        ' A file that yields no rings, or has neither extension, is reported as invalid format,
        ' which ImportFile catches.
        If output Is Nothing OrElse output.Count = 0 Then Throw New UU_IO.Datamine.Readers.DatamineRingReader.InvalidRingFileFormatException
        CreateNewPolylineRingsWithExplosivesForProject(IO.Path.GetFileNameWithoutExtension(filePath), output)


        Return errorList
    End Function

    Private Function CreateRingEntity(ByVal r As Ring) As RingEntity

        'Make sure ring is not null before creating the ring entity
        If r Is Nothing Then Return Nothing

        ' Each entity receives a Clone of the project parameters rather than the project's own
        ' instances. Its geometry is refreshed after they are set.
        Dim entity = New RingEntity(r)

        'Set rings properties based on project properties
        entity.DrillingParameters = settings.ActiveProject.DrillingParameters.Clone
        entity.LoadingParameters = settings.ActiveProject.LoadingParameters.Clone
        entity.PrimingParameters = settings.ActiveProject.PrimingParameters.Clone
        entity.Visible = True
        entity.Downholes = True
        entity.ManuallyUpdateHoleLocked(True)

        'Update Geometry to reflect the user given information in the GUI
        entity.notifyGeometryChange()

        Return entity

    End Function
    ''' <summary>
    ''' Each charge is cut from the hole polyline between its collar and toe values and takes the
    ''' hole radius. A charge name missing from chargeKeys takes the current explosive.
    ''' </summary>
    Private Sub createCharges(ByRef hole As Hole, ByVal charges As IEnumerable(Of UU_IO.Datamine.DeswikCharge), ByVal chargeKeys As Dictionary(Of String, Explosive))

        'Adds charges to the hole
        For Each chargeData In charges

            'Create a hole polyline
            Dim newPolyline As UUBase.Common.Math.Geometry.Polyline = hole.Polyline.CloneSection(chargeData.Collar, chargeData.Toe)

            'Create a charge
            Dim chargeExplosive As Explosive = Nothing
            If chargeData.Name Is Nothing OrElse Not chargeKeys.TryGetValue(chargeData.Name, chargeExplosive) Then chargeExplosive = currentExplosive
            Dim newCharge As New UUBase.Common.Core.Charge(newPolyline, chargeExplosive, hole.Radius)

            'Set the charges hole and add it to the hole charges collection
            newCharge.Hole = hole
            hole.Charges.Add(newCharge)

        Next

    End Sub

    Private Function getRingNormal(ByVal ring As UU_IO.Datamine.DatamineRing) As Vector3

        ' Rotates the azimuth a quarter turn and wraps it into 0 to 2π. For azimuth 270° this
        ' gives 3π/2 + π/2 = 2π, which wraps to 0.
        Dim alpha As Double = (ring.Azimuth * Math.PI / 180.0 + 0.5 * Math.PI) Mod (2 * Math.PI)
        ' Turns dip into an angle from vertical: dip 90° gives 0 and dip 0° gives π/2.
        Dim beta As Double = (0.5 * Math.PI) - (ring.Dip * Math.PI / 180.0)

        ' The normal built from these angles is negated. Both the ring plane and the single-ring
        ' path extension depend on this direction.
        Return -1 * Vector3.CreateNormalVector(alpha, beta)

    End Function

    Private Function createRing(ByVal datamineRing As UU_IO.Datamine.DatamineRing) As UUBase.Common.Core.Ring

        If datamineRing Is Nothing Then Return Nothing

        Dim normal As Vector3 = getRingNormal(datamineRing)
        Dim plane As New Plane3(datamineRing.Origin, normal)

        Dim newRing As New UUBase.Common.Core.Ring With {.plane = plane}
        newRing.Id = datamineRing.Name

        'Find the explosives for the charges of the ring holes
        Dim explosiveKeys = createExplosiveLookUp(datamineRing.Holes.SelectMany(Function(x) x.Value.Charges))
        ' With no charge names, the first repository explosive is used. ElementAtOrDefault leaves
        ' it Nothing when the repository is empty.
        If explosiveKeys.Count = 0 Then
            currentExplosive = settings.ActiveRepository.Explosives.Items.ElementAtOrDefault(0)
        Else
            currentExplosive = explosiveKeys.Values.ElementAtOrDefault(0)
        End If

        'Create ring holes
        For Each keyvalue In datamineRing.Holes

            ' Hole points are sorted in place by index in the reader's list, so the polyline
            ' follows index order rather than read order.
            Dim points As New List(Of Point3)

            'Sort the list of holepoints by their index number and then extract only the points themselves
            keyvalue.Value.Points.Sort(Function(p1, p2) p1.index.CompareTo(p2.index))
            For Each holePoint As Datamine.DatamineHole.HolePoint In keyvalue.Value.Points
                points.Add(New Point3(holePoint.x, holePoint.y, holePoint.z))
            Next

            Dim out = UUBase.Common.Core.HoleFactory.NewHoleFromPolyline(keyvalue.Value.Name, points, keyvalue.Value.Radius, False, String.Empty, False)

            'Add extra hole values and add hole to ring
            out.Comments = keyvalue.Value.Comments
            out.Breakthrough = keyvalue.Value.BreakThrough


            'Attempt to create charges
            If keyvalue.Value.Charges.Count > 0 Then createCharges(out, keyvalue.Value.Charges, explosiveKeys)

            newRing.Holes.Add(out)

            ' Holes that share a pivot add it only once.
            If Not newRing.PivotPoints.Contains(keyvalue.Value.Pivot) Then
                newRing.PivotPoints.Add(keyvalue.Value.Pivot)
            End If
        Next

        Return newRing
    End Function

    ''' <summary>
    ''' Builds the path through the ring origins in input order, and returns Nothing when there are
    ''' no rings.
    ''' </summary>
    Private Function createRingPolyline(ByVal rings As IEnumerable(Of UU_IO.Datamine.DatamineRing)) As PiecewiseLinearPath3

        If rings Is Nothing OrElse rings.Count = 0 Then Return Nothing

        Dim points As New List(Of Point3)

        'Get points in the rings and add them to the polyline path
        For Each datamineRing As UU_IO.Datamine.DatamineRing In rings
            points.Add(datamineRing.Origin)
        Next

        'Create a point past the first and last rings so that images are displayed
        If points.Count >= 2 Then
            ' Adds a point one parameter step beyond the first origin, away from the second
            ' origin, and likewise one step beyond the last origin, so the path reaches past both
            ' end rings.
            Dim line1 As New Line(points(1), points(0))
            Dim point1 As Point3 = line1.getPointAt(line1.getProjectionComponentOf(points(0)) + 1)

            Dim line2 As New Line(points(points.Count - 2), points(points.Count - 1))
            Dim point2 As Point3 = line2.getPointAt(line2.getProjectionComponentOf(points(points.Count - 1)) + 1)

            points.Insert(0, point1)
            points.Add(point2)
        Else
            ' A single ring has no neighbour to extend from, so the second point is placed along
            ' the ring normal.
            Dim normal = getRingNormal(rings(0))
            points.Add(New Line(rings(0).Origin, normal).getPointAt(1))
        End If

        'Create and return the ringpath
        Return New PiecewiseLinearPath3(points)

    End Function

    Private Sub ShowHelp()
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_IMPORT_RINGS_WINDOW)
    End Sub

End Class
