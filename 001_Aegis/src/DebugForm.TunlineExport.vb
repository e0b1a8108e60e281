' Exports the active ring set as a Tunline XML plan, and separately runs a licensing check through
' an external launcher assembly. The export click handler passes the ring set to
' ExportRingSetToTunline, which builds one IREDES stope from CreateIREDESRing (holes via
' ConvertHoles and ConvertHole) and shows the IREDES output dialog. Only when that dialog returns
' OK does WriteTunlineFile prompt for a file, write the XML into the dialog's folder and copy the
' chosen file beside it. The licensing test loads the launcher by reflection and caches the
' assembly and its instance in the two fields across clicks.
Imports UUBase.Common.Math.Geometry
Imports UUBase.RingGeneration
Imports Aegis.Extensions

Partial Public Class DebugForm
    Inherits ChildFormSuperClass
    ''' <summary>
    ''' Loaded once, from the path given on the first call; later calls reuse it whatever path they
    ''' pass.
    ''' </summary>
    Private aqni As System.Reflection.Assembly
    ''' <summary>
    ''' Launcher instance created once and reused for every command.
    ''' </summary>
    Private aqnj As Object

    ''' <summary>
    ''' Does nothing, without any message, when the project, scenario or ring set is missing.
    ''' </summary>
    Private Sub ExportIREDESDR_3_Tunline_Click(ByVal sender As Object, ByVal e As EventArgs)
        If _global.ActiveProject Is Nothing Then
            Exit Sub
        End If
        If _global.ActiveProject.ActiveScenario Is Nothing Then
            Exit Sub
        End If
        If _global.ActiveProject.ActiveScenario.ActiveRingSet IsNot Nothing Then
            ExportRingSetToTunline(_global.ActiveProject.ActiveScenario.ActiveRingSet)
        End If

    End Sub

    Private Sub ExportRingSetToTunline(ByVal ringSet As RingSet)

        Dim IREDES_Stopes As IREDES.Core.Stope
        If ringSet IsNot Nothing AndAlso ringSet IsNot Nothing Then
            ' `Count <> Nothing` compares against 0 for an Integer, so a ring set with no rings
            ' exports nothing and shows no dialog.
            If ringSet.Drill IsNot Nothing AndAlso
               ringSet.RingEntities IsNot Nothing AndAlso
               ringSet.RingEntities.Count <> Nothing AndAlso
               ringSet IsNot Nothing AndAlso
               ringSet.Drill IsNot Nothing Then
                IREDES_Stopes = New IREDES.Core.Stope(ringSet.ID)
                IREDES_Stopes.Drill = New IREDES.Core.Drill(ringSet.Drill.Manufacturer, ringSet.Drill.ID, CType(ringSet.Drill.IREDESTransformation, IREDES.Core.Ring.Transformation))
                For Each ringEntity As RingEntity In ringSet.RingEntities
                    ' One unnamed ring aborts the whole export after the warning, before any
                    ' dialog or file is produced.
                    If String.IsNullOrEmpty(ringEntity.Id) Then
                        MessageBox.Show(Me, My.Resources.UI_Strings.str_One_of_the_rings_doesn_have_valid_name, "Legacy_ExportToIREDES2.TagInterpreter", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub

                    End If

                    Dim iredesRing As IREDES.Core.Ring = CreateIREDESRing(ringEntity)
                    ' Rings that CreateIREDESRing cannot place (no ring or no reference-line
                    ' intersection) are skipped silently.
                    If iredesRing IsNot Nothing Then
                        IREDES_Stopes.Rings.Add(iredesRing)
                    End If

                Next
                Using frm As New UI.IREDESOutput(New List(Of IREDES.Core.Stope) From {IREDES_Stopes}, _global.Theme.GradientStartColor, _global.Theme.GradientEndColor, _global)

                    frm.IsMetric = _global.ActiveProject.Metric
                    frm.AllowUserToEditRingCoordinateSystem = True
                    ' The selected drill is built without a transformation; the convention is
                    ' passed separately on the next statement.
                    frm.SelectedDrill = New IREDES.Core.Drill(ringSet.Drill.Manufacturer, ringSet.Drill.ID)
                    frm.RingCoordinateConvention = CType(ringSet.Drill.IREDESTransformation, IREDES.Core.Ring.Transformation)
                    frm.StartPosition = FormStartPosition.CenterParent
                    ' Cancelling the dialog writes nothing.
                    If frm.ShowDialog(Me) <> DialogResult.OK Then
                        Exit Sub
                    End If
                    ' The output folder is whatever DefaultPath the dialog holds when it closes.
                    WriteTunlineFile(IREDES_Stopes, ringSet.Drill, frm.DefaultPath)
                End Using
            End If
        Else
            Exit Sub
        End If

    End Sub

    Private Sub WriteTunlineFile(ByVal stope As IREDES.Core.Stope, ByVal drillRig As UUBase.Common.Core.DrillRig, ByVal outputFolder As String)
        Dim FileName As String
        Dim xdoc As XDocument
        Dim baseFilename As String
        Dim outputfilename As String
        Dim outputPath As String

        If stope IsNot Nothing AndAlso
           stope.Rings IsNot Nothing AndAlso
           stope.Rings.Count <> Nothing Then
            ' The file comes from an open-file prompt; an empty result cancels the export.
            FileName = Common.UserPrompts.OpenFileDialogPrompt(Me, My.Resources.UI_Strings.str_Export_Tunline_File_Title, My.Resources.UI_Strings.str_AllFilesWildcardFilter)
            If Not String.IsNullOrEmpty(FileName) Then
                baseFilename = System.IO.Path.GetFileNameWithoutExtension(FileName)
                Dim tunline As New IREDES.Core.DRTunLine(stope, baseFilename, 2, 2)
                With tunline
                    .PlanName = stope.Name
                    .PlanID = "Stope_Lansaren"
                    .EquipmentManufacturer = "AtlasCopco"
                    ' Handedness of the first ring is used for the whole plan; the Count check
                    ' above guarantees a first ring exists.
                    .CoordinateSystem = stope.Rings.First.GetHandedness
                    If drillRig IsNot Nothing Then
                        ' The fixed manufacturer value is only a fallback and is overwritten
                        ' whenever a drill rig is supplied.
                        .EquipmentManufacturer = drillRig.Manufacturer
                        .EquipmentType = drillRig.Name
                    End If

                End With
                xdoc = tunline.GetDocument
                ' The XML name comes from the stope name, with characters unfit for a filename
                ' replaced by '_'.
                outputfilename = UUBase.Common.files.Paths.MakeSafeFilename(stope.Name, "_"c)
            Else
                Exit Sub
            End If
        Else
            Exit Sub
        End If
        ' A stope named Stope1 gives outputFolder\Stope1.xml.
        outputPath = System.IO.Path.Combine(outputFolder, String.Format("{0}.xml", outputfilename))
        ' FileMode.Create truncates an existing file of the same name.
        Using f As New System.IO.FileStream(outputPath, System.IO.FileMode.Create)
            ' False omits the byte-order mark from the UTF-8 output.
            Dim x As New System.Text.UTF8Encoding(False)
            Dim fs As New System.IO.StreamWriter(f, x)
            xdoc.Save(fs)

        End Using
        ' File.Copy replaces a file of that name already in the folder. When the chosen file
        ' already sits there, no copy is made.
        Dim copyTarget As String = System.IO.Path.Combine(outputFolder, System.IO.Path.GetFileName(FileName))
        ' Full paths are compared case-insensitively so a file picked inside the output folder is
        ' not copied onto itself.
        If Not String.Equals(System.IO.Path.GetFullPath(FileName), System.IO.Path.GetFullPath(copyTarget), StringComparison.OrdinalIgnoreCase) Then
            System.IO.File.Copy(FileName, copyTarget, True)
        End If
    End Sub

    ''' <summary>
    ''' Returns Nothing when the entity, its ring, or the reference line's intersection with the
    ''' ring plane is missing; the caller then drops the ring.
    ''' </summary>
    Private Function CreateIREDESRing(ByVal ringEntity As RingEntity) As IREDES.Core.Ring
        Dim ring As IREDES.Core.Ring

        Dim ringPlane As Plane3
        Dim referencePoint As Point3

        Dim begincoordinate As Vector3
        Dim searchLine As Line

        Dim rs As UUBase.Common.Core.DrillRig
        Dim nearestPivot As Point3
        Dim pivotRegion As PivotingRegion2

        If ringEntity Is Nothing Then
            Return Nothing
        End If
        If ringEntity.Ring Is Nothing Then
            Return Nothing
        End If
        ringPlane = ringEntity.getPlane
        referencePoint = CType(ringEntity.RingSet.ReferenceLine, PiecewiseLinearPath3).intersectionPoint(ringPlane)
        If referencePoint Is Nothing Then
            Return Nothing
        End If
        ' Up crossed with the plane normal gives a horizontal direction lying in the ring plane.
        Dim horizontal As Vector3 = Vector3.Up.crossProduct(ringPlane.normal).norm

        ' Normal crossed with that horizontal gives the in-plane direction perpendicular to it.
        begincoordinate = ringPlane.normal.crossProduct(horizontal).norm

        ' The search line runs from the reference point opposite that in-plane direction.
        searchLine = New Line(referencePoint, -1 * begincoordinate)
        rs = New UUBase.Common.Core.DrillRig()
        rs.PivotPointHeight = ringEntity.RingSet.Drill.PivotPointHeight
        Dim prods As New DrillPlacementModule(rs, ringEntity.RingSet.Scenario.Project.GetAllMeshesOfType(AegisMesh.MeshType.Void))

        pivotRegion = ringEntity.PivotingRegion
        nearestPivot = Nothing
        If pivotRegion IsNot Nothing Then
            ' A pivot is sought only when the entity has a pivoting region; otherwise nearestPivot
            ' stays Nothing.
            nearestPivot = pivotRegion.FindNearestPivot(searchLine)
        End If

        ring = New IREDES.Core.Ring(ringEntity.Id, ringPlane, referencePoint)
        If Not nearestPivot Is Nothing Then
            ' The alternate origin is assigned only when a pivot was found.
            ring.AlternateTransformationOrigin = nearestPivot
        End If
        ring.ReferenceLineIntersection = referencePoint
        ring.UseAlternateTransformationOrigin = True
        ring.TransformationType = CType(ringEntity.RingSet.Drill.IREDESTransformation, IREDES.Core.Ring.Transformation)

        ' Ring holes are converted with their parent entity so each can get its own pivot; slot
        ' holes below pass Nothing and get none.
        Dim nholes As IREDES.Core.Holes = ConvertHoles(ringEntity.Ring.Holes.ToList, ringEntity)
        If Not nholes Is Nothing Then
            ring.Holes.AddRange(nholes)
        End If

        If Not ringEntity.Ring.Slot Is Nothing AndAlso ringEntity.Ring.Slot.Holes.Count > 0 Then
            Dim islotholes As IREDES.Core.Holes = ConvertHoles(ringEntity.Ring.Slot.Holes.ToList, Nothing)
            If Not islotholes Is Nothing Then
                ring.SlotHoles.AddRange(islotholes)
            End If
        End If

        Return ring

    End Function

    ''' <summary>
    ''' Each status line replaces the textbox text rather than appending to it.
    ''' </summary>
    Private Sub TestLicensingButton_Click(sender As Object, e As EventArgs) Handles TestLicensingButton.Click
        Dim testFilepath As String
        Dim dllFile = "LansarenTestLauncher.dll"
        Dim baseDirectory As String = AppDomain.CurrentDomain.BaseDirectory
        Dim toolsFolder As String = "..\Tools\"
        ' The relative "..\Tools\" segment is kept unresolved, e.g.
        ' base\..\Tools\LansarenTestLauncher.dll.
        testFilepath = System.IO.Path.Combine(baseDirectory, toolsFolder, dllFile)
        If System.IO.File.Exists(testFilepath) Then
            OutputTextbox.Text = String.Format("Located test launcher assembly at {0}" & vbNewLine, testFilepath)
        Else
            OutputTextbox.Text = String.Format("Cannot find test launch assembly at {0}", testFilepath)
            Exit Sub
        End If

        If InvokeTestLauncher(testFilepath, "CheckLicensingStatus") Then
            OutputTextbox.Text = "CheckLicensing status returned FALSE" & vbNewLine
            If InvokeTestLauncher(testFilepath, "LaunchLicensingForm") Then
                OutputTextbox.Text = "Launching licensing form -- check for license registration"
            Else
                OutputTextbox.Text = "Licensing form launch call failed"
            End If
        Else
            OutputTextbox.Text = "Check licensing status returned TRUE"
        End If
    End Sub

    ''' <summary>
    ''' Calls the launcher's public instance Run method with the command string; DirectCast throws
    ''' if Run returns anything but a Boolean.
    ''' </summary>
    Private Function InvokeTestLauncher(ByVal assemblyPath As String, command As String) As Boolean
        Dim objType As Type
        If aqni Is Nothing Then
            aqni = System.Reflection.Assembly.LoadFrom(assemblyPath)
        End If
        objType = aqni.GetType("LansarenTestLauncher.LansarenAppTestLauncher")

        If aqnj Is Nothing Then
            aqnj = Activator.CreateInstance(objType)
        End If
        Return DirectCast(objType.InvokeMember("Run", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.InvokeMethod, Type.DefaultBinder, aqnj, New Object() {command}), Boolean)

    End Function

    Private Class ChargeRecord

        Public Property Hole As String
        Public Property ChargeFrom As Double
        Public Property ChargeTo As Double
        Public Property Length As Double
        Public Property Explosive As String

    End Class

#Region "XML to IREDES"
    Private Function ConvertHoles(header As List(Of UUBase.Common.Core.Hole), parentEntity As RingEntity) As IREDES.Core.Holes
        ' A Nothing or empty list returns Nothing, so the caller adds no holes.
        If header IsNot Nothing AndAlso header.Count <> 0 Then
            Dim nextHoleNumber As Integer = 0
            Dim holes As New IREDES.Core.Holes()
            For Each entityHeader As UUBase.Common.Core.Hole In header
                ' Orders are zero-based in list order: three holes get 0, 1 and 2.
                holes.Add(ConvertHole(nextHoleNumber, entityHeader, parentEntity))
                nextHoleNumber += 1
            Next

            Return holes
        Else
            Return Nothing
        End If

    End Function

    Private Function ConvertHole(order As Integer, hole As UUBase.Common.Core.Hole, parentEntity As RingEntity) As IREDES.Core.Hole
        Dim radius As Double
        Dim collar As Point3
        Dim toe As Point3
        Dim referenceLineIntersection As Point3

        ' Doubles the radius and scales by 1000, so a radius of 0.0255 becomes 51.
        radius = 2000 * hole.Radius
        collar = hole.Collar
        toe = hole.Toe
        referenceLineIntersection = Nothing
        If Not parentEntity Is Nothing Then
            ' The per-hole pivot is looked up only when a parent entity is given; otherwise the
            ' hole carries Nothing.
            referenceLineIntersection = RingEntityAccessors.FindPivot(parentEntity, hole)
        End If

        Return New IREDES.Core.Hole(order, hole.Id, collar, toe, radius, hole.IsSurveyed, referenceLineIntersection)
    End Function
#End Region

End Class
