' Adds debug handlers to the form's preview panel for ring geometry and for licensing. The
' geometry handlers each put a fresh output control in the panel and fill it with text: ring
' orientations and planes, or which rings of other ring sets lie near each ring of the active set.
' The other geometry handlers open forms through qty. The licensing handlers share one licence
' object in _license, which buttonCreateLicensingSystemAccess_Click creates on first use. Until
' then the test and detail buttons only report that no licence object exists. All licensing
' results go through output, which appends timestamped lines to one reused control.
Imports System.ComponentModel
Imports System.Text
Imports calmeZo.Aegis.Base
Imports calmeZo.Aegis.UI
Imports calmeZo.UI.Base
Imports calmeZo.UI.Services
Imports calmeZo.UI.Services.Interfaces
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports UUBase.Licensing.Entities.Milarex
Imports CommonEnums = calmeZo.Aegis.Base.CommonEnums

Partial Public Class NewDebugForm
    Inherits ChildFormSuperClass
    Implements INotifyPropertyChanged

#Region "Members"

    ''' <summary>
    ''' Created lazily by buttonCreateLicensingSystemAccess_Click and kept for the life of the form.
    ''' The other licensing handlers only read it, and report instead when it is still Nothing.
    ''' </summary>
    Private _license As VulcanLicense
    ''' <summary>
    ''' The single control that output writes to, so messages pile up across clicks. The geometry
    ''' handlers use their own throwaway controls instead.
    ''' </summary>
    Private _outputControl As BasicDebugOutputControl

#End Region

#Region "Event thunks"

    ''' <summary>
    ''' Lists the orientation and plane of every ring entity in the active project.
    ''' </summary>
    Private Sub buttonTestRingPlanesPresence_Click(sender As Object, e As EventArgs)
        Dim control As BasicDebugOutputControl
        Dim sb As StringBuilder

        ' The cast throws InvalidCastException if the sender is not a ButtonItem, so this handler
        ' must be wired to a toolbar button.
        qtz(CType(sender, DevComponents.DotNetBar.ButtonItem))
        panel_preview.Controls.Clear()

        ' The output control is added before the project check, so the panel shows an empty box
        ' when there is no active project.
        control = New BasicDebugOutputControl()
        panel_preview.Controls.Add(control)

        If _global Is Nothing OrElse _global.ActiveProject Is Nothing Then
            Return
        End If

        sb = New StringBuilder()

        ' Each scenario and ring set gets a separator and a "scenario/ringset" header, followed by
        ' one block per ring entity.
        For Each currentScenario As Scenario In _global.ActiveProject.Scenarios
            For Each currentRingset As RingSet In currentScenario.RingSets
                sb.AppendLine("--------------")
                sb.AppendFormat("RingEntities in {0}/{1}:", currentScenario.ID, currentRingset.ID).AppendLine()

                For Each currentRingEntity As RingEntity In currentRingset.RingEntities
                    sb.AppendFormat("UD kos. {0}", currentRingEntity.Id).AppendLine()

                    ' Azimuth and Dump are converted from radians to degrees. For example, an
                    ' azimuth of PI/4 prints as 45.
                    sb.AppendFormat("{0}Z: {1}", vbTab, currentRingEntity.Azimuth * 180 / Math.PI).AppendLine()
                    sb.AppendFormat("{0}X: {1}", vbTab, currentRingEntity.Dump * 180 / Math.PI).AppendLine()

                    ' The plane is written as its normal components, followed by its offset d on a
                    ' separate line.
                    Dim plane As Plane3 = currentRingEntity.getPlane()
                    Dim normalStr As String = String.Format("    normal: ({0}, {1}, {2})", plane.normal.x, plane.normal.y, plane.normal.z)

                    sb.AppendFormat("{0}opp: ", vbTab).AppendLine()
                    sb.AppendFormat("{0}{1}", vbTab, normalStr, plane.d).AppendLine()
                    sb.AppendFormat("{0}d: {1}", vbTab, plane.d).AppendLine()
                Next
            Next
        Next

        control.RichTextBox1.Text = sb.ToString()
    End Sub

    ''' <summary>
    ''' Opens the form to copy ring planes (described further in the UI).
    ''' </summary>
    Private Sub buttonCopyRingPlanes_Click(sender As Object, e As EventArgs)
        qtz(CType(sender, DevComponents.DotNetBar.ButtonItem))
        panel_preview.Controls.Clear()
        Dim copyRingPlanesForm = New CopyRingPlanes(_global, True)
        qty(copyRingPlanesForm)
    End Sub

    ''' <summary>
    ''' Opens the form to copy lines over a range of rings.
    ''' </summary>
    Private Sub TestLines_Click(sender As Object, e As EventArgs)
        qtz(CType(sender, DevComponents.DotNetBar.ButtonItem))
        panel_preview.Controls.Clear()
        Dim buildLinesForm = New BuildLines(_global)
        qty(buildLinesForm)
    End Sub

    ''' <summary>
    ''' DUIType test sequence file save
    ''' </summary>
    Private Sub buttonSaveTestSlotPattern_Click(sender As Object, e As EventArgs)
        qtz(CType(sender, DevComponents.DotNetBar.ButtonItem))
        panel_preview.Controls.Clear()

        ' Follows the active project down to the selected ring's slot pattern, then stores the
        ' value returned by SaveFileToFolder back on the pattern as its FileName.
        Dim pattern As SlotPattern = _global.ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing.SlotParameters.SlotPattern
        pattern.FileName = SlotSaveObjectFactory.SaveFileToFolder(pattern, ProjectConstants.SlotPatternPath, ProjectConstants.SlotPatternExtension, False)
    End Sub

    ''' <summary>
    ''' Opens the expansion expression builder, for the first ring of the active ring set when there is one.
    ''' </summary>
    Private Sub ButtonExpressionTest_Click(sender As Object, e As EventArgs)
        Dim exp As ExpansionExpressionBuilder

        qtz(CType(sender, DevComponents.DotNetBar.ButtonItem))
        panel_preview.Controls.Clear()

        ' OrElse short-circuits, so each later check runs only when the earlier objects exist. Any
        ' failed check falls back to the builder without a ring.
        If _global.ActiveProject.ActiveScenario Is Nothing OrElse _global.ActiveProject.ActiveScenario.ActiveRingSet Is Nothing _
            OrElse _global.ActiveProject.ActiveScenario.ActiveRingSet.RingEntities.Count = 0 _
            OrElse _global.ActiveProject.ActiveScenario.ActiveRingSet.RingEntities(0) Is Nothing Then
            exp = New ExpansionExpressionBuilder(_global)
        Else
            exp = New ExpansionExpressionBuilder(_global, _global.ActiveProject.ActiveScenario.ActiveRingSet.RingEntities(0))
        End If

        qty(exp)
    End Sub

#End Region

#Region "Test study methods"

    ''' <summary>
    ''' Tests to see if a ring entity is 'near' the rings of a ring set.
    ''' 
    ''' It will throw exceptions if the ring set has no reference line or the limit is negative.
    ''' </summary>
    ''' <remarks>
    ''' A ring of the ring set is near when its intersection with the reference line lies within the limit of the plane of the ring entity.
    ''' </remarks>
    Private Function calculateNeighbourhood(ByVal re As RingEntity, ByVal rs As RingSet, ByVal limit As Double) As List(Of RingEntity)
        ' Missing inputs give Nothing, but a ring set with no matches gives an empty list. Callers
        ' must handle both cases, as startBuildingPlanes does.
        If re Is Nothing Then
            Return Nothing
        End If

        If rs Is Nothing OrElse rs.RingEntities Is Nothing OrElse rs.RingEntities.Count = 0 Then
            Return Nothing
        End If

        ' This check comes after the empty-set check, so an empty ring set returns Nothing without
        ' throwing, even with no reference line.
        If rs.ReferenceLine Is Nothing Then
            Throw New NullReferenceException(String.Format("Reference line for ringset {0} is undefined", rs.ID))
        End If

        If limit < 0 Then
            Throw New ArgumentException("The distance limit cannot be negative")
        End If

        Dim neighbourhood As New List(Of RingEntity)()
        Dim intersect As Point3

        For Each entity As RingEntity In rs.RingEntities
            ' Each entity's ring plane is cut by the set's reference line, and a Nothing
            ' intersection is skipped. The distance is measured to re's plane. For example, with
            ' limit 0.1, a point 0.05 away is kept and one 0.2 away is not.
            intersect = rs.ReferenceLine.intersectionPoint(entity.Ring.plane)

            If intersect IsNot Nothing AndAlso re.Ring.plane.distanceTo(intersect) <= limit Then
                neighbourhood.Add(entity)
            End If
        Next

        Return neighbourhood

    End Function

    ''' <summary>
    ''' Returns a list of what rings are near it
    ''' </summary>
    Private Sub startBuildingPlanes(sender As Object, e As EventArgs)
        Dim sb As StringBuilder
        Dim debugOutput As BasicDebugOutputControl
        Dim ringSets As List(Of RingSet)
        Dim activeRingSet As RingSet
        Dim candidateRingSets As List(Of RingSet)
        Dim dist As Double

        ' Each run replaces the panel content with a new output control, so earlier results are
        ' discarded.
        qtz(CType(sender, DevComponents.DotNetBar.ButtonItem))
        panel_preview.Controls.Clear()
        debugOutput = New BasicDebugOutputControl()
        panel_preview.Controls.Add(debugOutput)

        debugOutput.RichTextBox1.Clear()

        ' Guard block
        If _global.ActiveProject Is Nothing Then
            debugOutput.RichTextBox1.Text = "_global.ActiveProject is empty"
            Return
        End If
        If _global.ActiveProject.ActiveScenario Is Nothing Then
            debugOutput.RichTextBox1.Text = "_global.ActiveProject.ActiveScenario is empty"
            Return
        End If
        If _global.ActiveProject.ActiveScenario.ActiveRingSet Is Nothing Then
            debugOutput.RichTextBox1.Text = "_global.ActiveProject.ActiveScenario.ActiveRingSet is empty"
            Return
        End If

        ' Works on a list copy of the scenario's ring sets.
        ringSets = _global.ActiveProject.ActiveScenario.RingSets.ToList()

        If ringSets Is Nothing OrElse ringSets.Count = 0 Then
            debugOutput.RichTextBox1.Text = "No ring sets available" + vbCrLf
            Return
        End If

        activeRingSet = _global.ActiveProject.ActiveScenario.ActiveRingSet

        If activeRingSet.RingEntities Is Nothing OrElse activeRingSet.RingEntities.Count = 0 Then
            debugOutput.RichTextBox1.Text = "Active ring set has no ring entities" + vbCrLf
            Return
        End If

        candidateRingSets = New List(Of RingSet)()

        For Each currentRingset In ringSets
            ' Is compares references, so only the active ring set object itself is skipped as a
            ' candidate.
            If currentRingset Is activeRingSet Then
                Continue For
            End If

            ' Ring sets with no ring entities are dropped here. calculateNeighbourhood would
            ' return Nothing for them anyway.
            If currentRingset.RingEntities Is Nothing OrElse currentRingset.RingEntities.Count <= 0 Then
                Continue For
            End If

            candidateRingSets.Add(currentRingset)
        Next

        If candidateRingSets.Count = 0 Then
            debugOutput.RichTextBox1.Text = "No candidates to compare with"
            Return
        End If

        sb = New StringBuilder()

        ' A fixed limit for calculateNeighbourhood, in the same units as the plane distance.
        dist = 0.1

        ' For each ring of the active set, matches from every candidate set are gathered into one
        ' list before printing.
        For Each re As RingEntity In activeRingSet.RingEntities
            Dim res As List(Of RingEntity) = New List(Of RingEntity)()

            For Each candidateRingSet In candidateRingSets
                ' A candidate set without a reference line makes calculateNeighbourhood throw.
                ' That exception is not caught in this handler, so the click ends there.
                Dim entities As List(Of RingEntity) = Me.calculateNeighbourhood(re, candidateRingSet, dist)

                If entities IsNot Nothing AndAlso entities.Count > 0 Then
                    res.AddRange(entities)
                    Continue For
                End If
            Next

            sb.AppendFormat("Ring {0}", re.Id).AppendLine()

            If res.Count > 0 Then
                For Each result In res
                    ' Each neighbour is written as "ringsetID/ringID" under its ring, indented by
                    ' a tab.
                    sb.AppendFormat("{0}{1}/{2}", vbTab, result.RingSet.ID, result.Id).AppendLine()
                Next
            Else
                ' When no neighbour was found, the limit that was used is printed instead.
                sb.AppendFormat("{0}{1}", vbTab, dist).AppendLine()
                Continue For
            End If
        Next

        debugOutput.RichTextBox1.Text = sb.ToString()
    End Sub

#End Region

#Region "Crusty stuff"

    ''' <summary>
    ''' Bulk ops form testing: Test to see if things work
    ''' </summary>
    Private Sub buttonTestBulkOpDialog_Click(sender As Object, e As EventArgs)
        Dim dialog As BulkOpForm
        Dim contextLevel As BulkOpForm.ContextLevel
        Dim buttonAsText As String

        Dim button As DevComponents.DotNetBar.ButtonItem = CType(sender, DevComponents.DotNetBar.ButtonItem)
        ' Scenario is the default level, so button text that matches none of the three captions
        ' still opens the dialog.
        contextLevel = BulkOpForm.ContextLevel.Scenario
        buttonAsText = button.Text

        If buttonAsText = "Show ringsets" Then
            contextLevel = BulkOpForm.ContextLevel.Scenario
        ElseIf buttonAsText = "Show ring entities" Then
            contextLevel = BulkOpForm.ContextLevel.Stope
        ElseIf buttonAsText = "Show rings" Then
            contextLevel = BulkOpForm.ContextLevel.Ring
        End If

        dialog = New BulkOpForm(_global, contextLevel)
        ' Show with the owner opens the dialog modelessly, so this form stays usable while it is
        ' open.
        dialog.Show(Owner)
    End Sub

    ''' <summary>
    ''' Raises a test exception.
    ''' </summary>
    Private Sub buttonThrowException_Click(sender As Object, e As EventArgs)
        ' Builds a three-level chain: an ArgumentNullException wrapping a general Exception, which
        ' wraps an ArgumentOutOfRangeException. This gives nested inner exceptions for error
        ' display to walk through.
        Dim DEBUG_e = New Exception("RAISED", New ArgumentOutOfRangeException("DEBUG"))

        Throw New ArgumentNullException("sender", DEBUG_e)
    End Sub

    ''' <summary>
    ''' Open DUI test suite for pre-alpha testing.
    ''' </summary>
    Private Sub buttonOpenDUITestDialog_Click(sender As Object, e As EventArgs)
        qtz(CType(sender, DevComponents.DotNetBar.ButtonItem))
        panel_preview.Controls.Clear()
        qty(New DUITestingForm())
    End Sub

    ''' <summary>
    ''' Only clears the panel and leaves an empty output control in it.
    ''' </summary>
    Private Sub buttonOutputToConsole_Click(sender As Object, e As EventArgs)
        Dim debugOutput As BasicDebugOutputControl

        qtz(CType(sender, DevComponents.DotNetBar.ButtonItem))
        panel_preview.Controls.Clear()

        debugOutput = New BasicDebugOutputControl()
        panel_preview.Controls.Add(debugOutput)
    End Sub

    ''' <summary>
    ''' Adds the licensing test buttons.
    ''' </summary>
    Private Sub AddLicensingTestButtons()
        ' All five buttons go into the same "Licensing" group through qug and quc, each bound to
        ' one of the handlers below.
        qug("Licensing", quc("Create licensing system access", New ButtonActionHandler(AddressOf buttonCreateLicensingSystemAccess_Click), True))
        qug("Licensing", quc("Test designer license", New ButtonActionHandler(AddressOf buttonLicenseTestDesignerLicense_Click), True))
        qug("Licensing", quc("Test analyzer license", New ButtonActionHandler(AddressOf buttonLicenseTestAnalyzerLicense_Click), True))
        qug("Licensing", quc("Show license details", New ButtonActionHandler(AddressOf buttonLicenseTestLicenseDetails_Click), True))
        qug("Licensing", quc("Test licensing system access", New ButtonActionHandler(AddressOf buttonTestLicensingSystemAccess_Click), True))
    End Sub

    ''' <summary>
    ''' Creates the output control and shows it, if it doesn't exist yet.
    ''' </summary>
    Private Sub EnsureOutputControl()
        ' The control is added whenever it is not in the panel, so it is shown again after other
        ' buttons clear the panel.
        If _outputControl Is Nothing OrElse Not panel_preview.Controls.Contains(_outputControl) Then
            panel_preview.Controls.Clear()

            If _outputControl Is Nothing Then
                _outputControl = New BasicDebugOutputControl()
                _outputControl.RichTextBox1.Clear()
            End If

            panel_preview.Controls.Add(_outputControl)
            _outputControl.Dock = DockStyle.Fill
        End If
    End Sub

    ''' <summary>
    ''' Sends out a string to the output device.
    ''' </summary>
    ''' <param name="content">String to be output</param>
    ''' <remarks>By default, this method appends a newline to the end of the string.</remarks>
    Private Sub output(ByVal content As String)
        ' Makes sure the shared control is in the panel, even if another button cleared it since
        ' the last message.
        EnsureOutputControl()

        ' The time is UTC with four fractional-second digits, in the form
        ' "[yyyy-MM-ddTHH:mm:ss.ffff]: content".
        Dim message As String = String.Format("[{0}]: {1}", DateTime.UtcNow.ToString("yyyy-MM-ddTHH:mm:ss.ffff"), content)

        _outputControl.RichTextBox1.AppendText(message)
        _outputControl.RichTextBox1.AppendText(Environment.NewLine)

        ' Scrolls to the caret, which AppendText leaves at the end, so the newest line stays
        ' visible.
        _outputControl.RichTextBox1.ScrollToCaret()
    End Sub

    Private Sub buttonTestLicensingSystemAccess_Click(sender As Object, e As EventArgs)
        ' The counter starts at 1 and rises on each failure. The loop stops once it would pass 20,
        ' so there are at most 20 attempts, and it stops early as soon as the system is valid.
        Dim i As Integer = 1

RETRY:
        output(String.Format("Attempt {0}", i))

        ' Lets the form process pending messages, so the attempt line appears before the next
        ' initialization call.
        System.Windows.Forms.Application.DoEvents()
        buttonCreateLicensingSystemAccess_Click(sender, e)

        ' The create handler is called with the same sender and arguments, so a licence object
        ' created here is kept in _license for the other buttons.
        If _license Is Nothing OrElse _license.IsSystemValid() = False Then
            i = i + 1

            If i <= 20 Then
                GoTo RETRY
            End If
        End If

        output("--------------")
        output("Attempts finished")
        output("--------------")
    End Sub

    Private Sub buttonCreateLicensingSystemAccess_Click(sender As Object, e As EventArgs)
        ' The licence object is created only once and reused on later clicks.
        If _license Is Nothing Then
            _license = New VulcanLicense()
        End If

        ' An already valid system returns without writing anything and without initializing again.
        If _license.IsSystemValid() Then
            Return
        End If

        ' InitializeAPI is called only while the system is not valid. Validity is then read again
        ' to choose the message.
        _license.InitializeAPI()

        If _license.IsSystemValid() Then
            output("The system was successfully initialized.")
        Else
            ' On failure, the licence object's ErrorMessage is included, so the reason shows in
            ' the output.
            output(String.Format("The system is not ready: {0}", _license.ErrorMessage))
        End If
    End Sub

    Private Sub buttonLicenseTestDesignerLicense_Click(sender As Object, e As EventArgs)
        If _license Is Nothing Then
            output("No license object: TestHasDesignerLicense")
            Return
        End If

        ' Pass or Fail only reflects the licence object's answer. Nothing is initialized here, so
        ' this needs the create button first.
        If _license.IsValidDesignerLicenseAvailable() Then
            output("Pass: TestHasDesignerLicense")
        Else
            output("Fail: TestHasDesignerLicense")
        End If
    End Sub

    ''' <summary>
    ''' Writes what the licence object reports: system state, designer and analyzer licences, and its
    ''' last error. Like the tests above, it needs the licence object first.
    ''' </summary>
    Private Sub buttonLicenseTestLicenseDetails_Click(sender As Object, e As EventArgs)
        If _license Is Nothing Then
            output("No license object: LicenseDetails")
            Return
        End If

        ' Each value is queried fresh from the licence object and written on its own timestamped
        ' line.
        output(String.Format("System valid: {0}", _license.IsSystemValid()))
        output(String.Format("Designer license available: {0}", _license.IsValidDesignerLicenseAvailable()))
        output(String.Format("Analyzer license available: {0}", _license.IsValidAnalyzerLicenseAvailable()))
        output(String.Format("Error message: {0}", _license.ErrorMessage))
    End Sub

    Private Sub buttonLicenseTestAnalyzerLicense_Click(sender As Object, e As EventArgs)
        If _license Is Nothing Then
            output("No license object: TestHasAnalyzerLicense")
            Return
        End If

        ' Mirrors the designer test, but checks the analyzer licence.
        If _license.IsValidAnalyzerLicenseAvailable() Then
            output("Pass: TestHasAnalyzerLicense")
        Else
            output("Fail: TestHasAnalyzerLicense")
        End If
    End Sub

#End Region

End Class
