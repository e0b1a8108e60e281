' Runs a modeless dialog that previews new lengths for a ring's editable holes. In one mode it
' adds an offset to each hole's current length; in the other it sets each length to the distance
' from the collar to where the hole first crosses a chosen wireframe, plus the offset. Every
' change of the offset box, the measure-from combo or the selected wireframe rebuilds the preview
' from a fresh clone of the ring held since construction. It writes that clone to the ring entity
' and reports through a notification label how many holes could be changed. Closing with a Cancel
' result puts the held ring back on the entity, and while the dialog is shown the owning Main
' form's tabbed documents are disabled.
Imports UUBase.Common
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports System.Threading.Tasks
Imports UUBase.Common.Math.Units
Imports Aegis.Extensions

Public Class ExtendContractHoles
    Inherits ChildFormSuperClass

    ''' <summary>
    ''' Name of the HoleLengthOffset property, used as the data member of the text box binding; it
    ''' must stay equal to the property name or the binding cannot resolve it.
    ''' </summary>
    Public Const PI_HOLE_LENGTH_OFFSET As String = "HoleLengthOffset"


    ''' <summary>
    ''' The ring as it was when the dialog opened; each preview clones it instead of editing it, and
    ''' Cancel assigns it back to the entity.
    ''' </summary>
    Private m_ring As Ring

    ''' <summary>
    ''' Entity whose Ring property receives each preview clone, so the rest of the program sees the
    ''' preview while the dialog is open.
    ''' </summary>
    Private m_ring_entity As RingEntity

    ''' <summary>
    ''' Segments cut from the selected wireframe by the ring's plane; filled only when a wireframe
    ''' is selected, and reused when the mode is switched back to mesh intersection.
    ''' </summary>
    Private m_segments As List(Of LineSegment)

    Private m_length_converter As LengthConverter

    ''' <summary>
    ''' Form height without the notification label; the one-line height adds the label's height, and
    ''' ShowMessage switches between the two.
    ''' </summary>
    Private m_message_boxheight As Integer
    Private m_message_boxheight_one_line As Integer

    Public Enum MeasureFromType
        <LocalizableDescription("str_Hole_Toe")>
        HoleToe
        <LocalizableDescription("str_Mesh_Intersection")>
        MeshIntersection
    End Enum

    ''' <summary>
    ''' Last offset entered, kept so that a change of mode or wireframe can reapply it.
    ''' </summary>
    Private holelength_offset As Double

    ''' <summary>
    ''' Previews a change of length of the ring's editable holes, measured from their toes or from where they meet
    ''' a chosen wireframe; Cancel gives the ring back its holes as they were.
    ''' </summary>
    Public Sub New(globalSettings As GlobalSettings, ringEntity As RingEntity)
        MyBase.New(globalSettings)
        InitializeComponent()
        m_ring_entity = ringEntity
        m_ring = ringEntity.Ring
        m_length_converter = New LengthConverter(1)
        m_message_boxheight = Height
        m_message_boxheight_one_line = Height + NotificationLabel.Height
        ControlExtensions.Initialize(tbLengthInput, m_length_converter, 1, 3, _global.ActiveProject.Metric, 3)
        ' The binding updates on every property change, so each edit of the box runs the
        ' HoleLengthOffset setter and rebuilds the preview at once.
        tbLengthInput.DataBindings.Add(New Binding("Value", Me, PI_HOLE_LENGTH_OFFSET, True, DataSourceUpdateMode.OnPropertyChanged))
        cbo_from.Initialize(GetType(MeasureFromType), MeasureFromType.HoleToe)
        WireframeComboTree1.Meshes = New AegisMeshList(Extensions.ProjectExtensions.GetAllMeshes(_global.ActiveProject))
        WireframeComboTree1.BuildTreeMesh()
        ' Wireframe selection only matters in mesh-intersection mode, and the combo starts on
        ' HoleToe.
        WireframeComboTree1.Enabled = False
        AddHandler Me.FormClosing, AddressOf ExtendContractHoles_FormClosing
        AddHandler Me.HelpButtonClicked, AddressOf HelpButton1_Click
        ' An empty message hides the label and sets the form to its base height.
        ShowMessage(NotificationLabel.ImageType.None, String.Empty)
    End Sub


    Public Property HoleLengthOffset As Double
        Get
            Return holelength_offset
        End Get
        Set(value As Double)
            holelength_offset = value

            ' Offsets don't stack because each mode method starts from a fresh clone of the
            ' original ring, so typing 1 and then 2 gives the original length + 2, not + 3.
            Select Case DirectCast(cbo_from.SelectedEnumValue, MeasureFromType)
                Case MeasureFromType.HoleToe
                    ExtendContractByHoleToe(holelength_offset)
                Case MeasureFromType.MeshIntersection
                    ExtendcontractByMesh(holelength_offset, m_segments)
            End Select
        End Set
    End Property


    Public Overrides Sub Show(owner As IParentForm)
        MyBase.Show(owner)
        ' Assumes the owner is the Main form, since the cast throws otherwise; OnClosing enables
        ' tabbed documents again.
        DirectCast(owner, Main).TabbedDocumentEnabled = False
    End Sub


    Protected Overrides Sub OnClosing(e As System.ComponentModel.CancelEventArgs)
        MyBase.OnClosing(e)
        DirectCast(Owner, Main).TabbedDocumentEnabled = True
    End Sub

    Private Sub cbo_from_SelectedValueChanged(sender As Object, e As EventArgs) Handles cbo_from.SelectedValueChanged
        Dim current_selection = DirectCast(cbo_from.SelectedEnumValue, MeasureFromType)

        If current_selection = MeasureFromType.HoleToe Then
            ' Switching to hole toe drops the wireframe choice and recomputes lengths from the
            ' original hole lengths.
            WireframeComboTree1.ClearSelection()
            WireframeComboTree1.Enabled = False
            ExtendContractByHoleToe(holelength_offset)
        Else
            If current_selection = MeasureFromType.MeshIntersection Then
                WireframeComboTree1.Meshes = New AegisMeshList(_global.ActiveProject.GetProjectMeshes())
                WireframeComboTree1.Enabled = True

                ' If a wireframe is still selected, its cached segments are reused instead of
                ' being recomputed; with none selected, the previous preview stays until one is
                ' chosen.
                If WireframeComboTree1.SelectedMesh IsNot Nothing Then
                    ExtendcontractByMesh(holelength_offset, m_segments)
                End If

            End If
        End If
    End Sub


    Private Sub WireframeComboTree1_SelectionChanged(sender As Object, e As EventArgs) Handles WireframeComboTree1.SelectedMeshChanged
        ' Clearing the selection leaves the current preview in place.
        If WireframeComboTree1.SelectedMesh Is Nothing Then
        Else

            ' The segment extraction runs on a task, but Result blocks until it ends, so the UI
            ' thread waits and m_segments is set before the preview is applied.
            m_segments = Task(Of List(Of LineSegment)).Factory.StartNew(Function() Mesh.getSegments(m_ring.plane, {WireframeComboTree1.SelectedMesh})).Result

            Me.ExtendcontractByMesh(holelength_offset, m_segments)
        End If
    End Sub

    Private Sub btn_cancel_Click(sender As Object, e As EventArgs) Handles btn_cancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub btn_ok_Click(sender As Object, e As EventArgs) Handles btn_ok.Click
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub ExtendContractHoles_FormClosing(sender As Object, e As FormClosingEventArgs)
        If DialogResult = Windows.Forms.DialogResult.Cancel Then
            ' Only a Cancel result restores the original ring; OK or any other result leaves the
            ' last preview on the entity.
            m_ring_entity.Ring = m_ring
        End If
    End Sub

    Private Sub HelpButton1_Click(sender As Object, e As EventArgs)
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_EXTEND_CONTRACT_HOLES_WINDOW)
    End Sub

    Private Sub ShowMessage(image As NotificationLabel.ImageType, message As String, ParamArray args() As Object)
        ' The message is used as a format string with args; an empty message stays empty and so
        ' hides the label.
        NotificationLabel.Message = String.Format(message, args)
        NotificationLabel.Image = image
        Height = If(String.IsNullOrEmpty(message), m_message_boxheight, m_message_boxheight_one_line)
        NotificationLabel.Visible = Not String.IsNullOrEmpty(message)
    End Sub

    Private Function MovePointerAlongHole(ByVal h As Hole, ByVal length As Double) As Boolean
        ' Lengths are clamped to a minimum of 0.01, so a contraction larger than the hole, e.g.
        ' 3.0 - 5.0 = -2.0, leaves a 0.01 hole instead of a negative one.
        If length < 0.01 Then
            length = 0.01
        End If

        ' UpdateLength is skipped when the new length differs from the current one by 1e-11 or
        ' less, as with a zero offset in hole-toe mode.
        If System.Math.Abs(length - h.length) > 0.00000000001 Then
            h.UpdateLength(length)
        End If

        ' Returns True on every path, including when no update was needed, so callers count each
        ' hole passed here as changed.
        Return True
    End Function

    Private Sub ExtendContractByHoleToe(Len_change As Double)
        Dim message = ""
        Dim number_of_changed_holes = 0
        Dim number_of_editable_holes = 0
        Dim i As Integer
        Dim newlen As Double

        ' Starting from a clone of the original ring keeps repeated calls from accumulating;
        ' assigning it to the entity makes it the previewed ring.
        m_ring_entity.Ring = m_ring.Clone()
        number_of_changed_holes = 0
        number_of_editable_holes = 0
        For i = 0 To m_ring_entity.Ring.Holes.Count() - 1
            If Not m_ring_entity.Ring.Holes.Item(i).IsEditable() Then
                Continue For
            End If

            number_of_editable_holes += 1
            ' The new length is the current length plus the offset, e.g. 10.0 + (-2.5) = 7.5.
            newlen = m_ring_entity.Ring.Holes.Item(i).length + Len_change
            If MovePointerAlongHole(m_ring_entity.Ring.Holes.Item(i), newlen) = True Then
                number_of_changed_holes += 1
            End If
        Next

        ' The entity is notified once, after all holes are updated, rather than once per hole.
        m_ring_entity.HolesManuallyChanged(Nothing)
        message = GetMessage(m_ring_entity.Ring.Holes.Count, number_of_changed_holes, number_of_editable_holes, MeasureFromType.HoleToe)
        ShowMessage(NotificationLabel.ImageType.Warning, message)
    End Sub

    Private Sub ExtendcontractByMesh(Len_change As Double, segments As List(Of LineSegment))

        Dim message = ""
        Dim number_of_changed_holes = 0
        Dim number_of_editable_holes = 0
        Dim i As Integer
        Dim newlen As Double

        m_ring_entity.Ring = m_ring.Clone()

        For i = 0 To m_ring_entity.Ring.Holes.Count - 1
            If Not m_ring_entity.Ring.Holes.Item(i).IsEditable() Then
                Continue For
            End If

            number_of_editable_holes += 1

            ' Without segments, editable holes are still counted but none is changed, so
            ' GetMessage reports them as unchanged.
            If segments Is Nothing OrElse segments.Count = 0 Then

            Else
                newlen = FindDistanceByMeshIntersection(m_ring_entity.Ring.Holes.Item(i), segments)
                ' A hole with no crossing (infinity) is left as it is; otherwise a crossing at
                ' 12.4 with offset 1.5 gives 13.9, while offset -20 gives -7.6, which is clamped
                ' to 0.01.
                If Not Double.IsInfinity(newlen) AndAlso MovePointerAlongHole(m_ring_entity.Ring.Holes.Item(i), newlen + Len_change) Then
                    number_of_changed_holes += 1
                End If
            End If
        Next

        m_ring_entity.HolesManuallyChanged(Nothing)
        message = GetMessage(m_ring_entity.Ring.Holes.Count, number_of_changed_holes, number_of_editable_holes, MeasureFromType.MeshIntersection)
        ShowMessage(NotificationLabel.ImageType.Warning, message)
    End Sub


    ''' <summary>
    ''' Find the first intersection along the hole length, starting at the collar.
    ''' Ignore the collar and toe.
    ''' </summary>
    ''' <param name="h">The hole to extend/contract.</param>
    ''' <param name="segments">The mesh segments to intersect the hole with.</param>
    ''' <returns>The distance from the collar to the first intersection, or positive infinity if there is none.</returns>
    Private Function FindDistanceByMeshIntersection(h As Hole, segments As List(Of LineSegment)) As Double
        Dim l As Double
        l = Double.PositiveInfinity 'Initialise l as infinity
        ' take hole l to first segment

        For Each s As LineSegment In segments
            ' Only the hole's first polyline segment is tested; Item1 is used as the distance
            ' along the hole and Item2 as the distance along the mesh segment.
            Dim tuple = Line.getSkewComponents(h.Polyline.Segments.First(), s)
            Dim dist_hole = tuple.Item1
            Dim dist_segment = tuple.Item2
            ' A crossing counts only when both values are numbers and it lies strictly inside the
            ' mesh segment, not on its end points.
            If Not Double.IsNaN(dist_hole) AndAlso Not Double.IsNaN(dist_segment) AndAlso dist_segment > 0.0 AndAlso dist_segment < s.Length() Then
                ' Crossings within 0.1 of the collar are skipped and the nearest remaining one is
                ' kept. No bound at the hole's length applies, so a crossing past the current toe
                ' can be chosen, and the hole is then extended to it.
                If 0.1 < dist_hole AndAlso dist_hole < l Then
                    l = dist_hole
                End If
            End If
        Next

        ' Stays positive infinity when no segment qualifies, including when the list is empty.
        Return l
    End Function

    ' Utilities

    Public Shared Function GetMessage(all_holes As Integer, holes_changed As Integer, editable_holes As Integer, selected_mode As MeasureFromType) As String
        ' Picks a localized summary from three counts: empty when every hole changed, otherwise a
        ' string chosen by how the editable count compares with all holes and the changed count
        ' with the editable one, with wording set by the mode.
        Dim message As String

        Dim str_none_changed As String = My.Resources.UI_Strings.str_None_of_the_holes_could_be_changed
        Dim str_num_changed1 As String = My.Resources.UI_Strings.str_One_of_the_holes_could_not_be_changed2
        Dim str_num_changed2 As String = My.Resources.UI_Strings.str_Some_of_the_holes_could_not_be_changed2

        Select Case holes_changed
            ' Matches the all_holes parameter, since Visual Basic names ignore case; e.g. 8 of 8
            ' changed gives an empty message, and so does 0 of 0 for a ring with no holes.
            Case All_holes
                ' ALL OF THE HOLES COULD BE MOVED ALONG THEIR VECTOR (MESH INTERSECTION OR HOLE TOE)

                message = String.Empty
            Case Else
                ' SOME OF THE HOLES COULD BE MOVED ALONG THEIR VECTOR (MESH INTERSECTION OR HOLE TOE)

                Dim str_total_1_of_2 As String
                Dim str_total_all_1_of_2 As String
                Dim str_total_some_1_of_2 As String

                Dim str_editable_1_of_2 As String
                Dim str_editable_some_1_of_2 As String

                Select Case selected_mode
                    Case MeasureFromType.HoleToe
                        str_total_1_of_2 = My.Resources.UI_Strings.str_There_was_an_error_updating_one_of_the
                        str_total_all_1_of_2 = My.Resources.UI_Strings.str_There_was_an_error_updating_all_of_the
                        str_total_some_1_of_2 = My.Resources.UI_Strings.str_There_was_an_error_updating_some_of_the

                        str_editable_1_of_2 = My.Resources.UI_Strings.str_One_of_the_holes_could_not_be_changed1
                        str_editable_some_1_of_2 = My.Resources.UI_Strings.str_Some_of_the_holes_could_not_be_changed1

                    Case MeasureFromType.MeshIntersection
                        str_total_1_of_2 = My.Resources.UI_Strings.str_One_of_the_holes_didn_change_because_it
                        str_total_all_1_of_2 = My.Resources.UI_Strings.str_All_of_the_holes_didn_change_because
                        str_total_some_1_of_2 = My.Resources.UI_Strings.str_Some_of_the_holes_didn_change_because

                        str_editable_1_of_2 = My.Resources.UI_Strings.str_One_of_the_holes_could_not_be_changed
                        str_editable_some_1_of_2 = My.Resources.UI_Strings.str_Some_of_the_holes_could_not_be_changed
                End Select

                Dim all_holes_editable As Boolean = editable_holes = All_holes

                If editable_holes = 0 Then
                    ' NONE OF THE HOLES ARE EDITABLE

                    message = str_none_changed

                Else
                    ' Every editable hole changed and exactly one hole was not editable, e.g. 10
                    ' holes, 9 editable, 9 changed.
                    If editable_holes = (All_holes - 1) AndAlso editable_holes = holes_changed Then

                        message = str_num_changed1

                    Else
                        ' Every editable hole changed but two or more holes were not editable,
                        ' e.g. 10 holes, 7 editable, 7 changed.
                        If editable_holes < (All_holes - 1) AndAlso editable_holes = holes_changed Then

                            message = str_num_changed2
                        Else
                            ' Past this point some editable hole was left unchanged; both mode
                            ' branches make the same tests and differ only in the strings picked
                            ' above.
                            If selected_mode = MeasureFromType.MeshIntersection Then
                                ' MESH INTERSECTION
                                If all_holes_editable Then
                                    ' With all 10 holes editable, 0 changed gives the "all"
                                    ' string, 9 changed the "one" string, and 1 to 8 changed the
                                    ' "some" string.
                                    If holes_changed = 0 Then
                                        message = str_total_all_1_of_2

                                    Else
                                        If holes_changed = (All_holes - 1) Then
                                            message = str_total_1_of_2
                                        Else
                                            If holes_changed < (All_holes - 1) Then
                                                message = str_total_some_1_of_2
                                            Else
                                                ' Error state, no message
                                                message = ""
                                            End If
                                        End If
                                    End If
                                Else
                                    ' With only some holes editable, e.g. 10 holes and 6 editable,
                                    ' 5 changed gives the "one" string and 2 changed the "some"
                                    ' string; the test below holds whenever holes_changed does not
                                    ' exceed editable_holes.
                                    If holes_changed = (editable_holes - 1) Then
                                        message = str_editable_1_of_2
                                    Else
                                        If (holes_changed - 1) < editable_holes Then
                                            message = str_editable_some_1_of_2
                                        Else
                                            ' Error state, no message
                                            message = ""
                                        End If
                                    End If
                                End If
                            Else
                                ' HOLE TOE
                                If all_holes_editable Then
                                    If holes_changed = 0 Then
                                        message = str_total_all_1_of_2
                                    Else
                                        If holes_changed = (All_holes - 1) Then
                                            message = str_total_1_of_2
                                        Else
                                            If holes_changed < (All_holes - 1) Then
                                                message = str_total_some_1_of_2
                                            Else
                                                ' Error state, no message
                                                message = ""
                                            End If
                                        End If
                                    End If
                                Else
                                    ' Same tests as the mesh branch, using the hole-toe strings.
                                    If holes_changed = (editable_holes - 1) Then
                                        message = str_editable_1_of_2
                                    Else
                                        If (holes_changed - 1) < editable_holes Then
                                            message = str_editable_some_1_of_2
                                        Else
                                            ' Error state, no message
                                            message = ""
                                        End If
                                    End If

                                End If
                            End If
                        End If
                    End If
                End If

        End Select

        Return message

    End Function

End Class
