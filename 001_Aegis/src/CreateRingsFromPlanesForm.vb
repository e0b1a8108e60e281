' Builds rings on a ring set from the planes the user selected, with an option to flip them, and
' lets the user apply, accept or cancel the result. The constructor keeps only the planes that
' cross the ring set's reference line exactly once. It binds the flip checkbox, the button states
' and the status label to a ViewModel that raises PropertyChanged. Apply and OK call
' CreateNewRingCommand, which undoes the previous command before building and executing a new
' AddRingsToRingsetCommand, but only if no command has run yet or the flip setting has changed.
' Cancel undoes the last executed command.
Imports UU_CAD.Lib.UULINK
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry

Public Class CreateRingsFromPlanesForm
#Region "NotifyPropertyChanged"
    ''' <summary>
    ''' Holds the filtered planes, the target ring set and the last executed command, and works out
    ''' button states and status text from them for the form's bindings.
    ''' </summary>
    Private Class ViewModel
        Implements System.ComponentModel.INotifyPropertyChanged

        Sub New(selected_planes As IEnumerable(Of AegisPlane),
                rs As RingSet,
                parent_form As Form)
            MyBase.New()
            ' The count is taken before filtering so ErrorStateMessage can report the dropped
            ' planes: 5 selected, 3 crossing once gives 2 of 5 invalid and 3 rings.
            m_count_original_selected_planes = If(selected_planes Is Nothing, 0, selected_planes.Count)

            ' m_planes is never Nothing, because SelectPlanesInRingset returns an empty list for
            ' missing inputs.
            m_planes = SelectPlanesInRingset(selected_planes, rs)
            m_ring_set = rs
            m_parent_form = parent_form
        End Sub

        Public Const FlipRingsPropertyName As String = "FlipRings"
        Public Const ApplyButtonIsEnabledPropertyName As String = "ApplyButtonIsEnabled"
        Public Const OKButtonIsEnabledPropertyName As String = "OKButtonIsEnabled"

        ' used to get the original count when the form was opened, which are lost as soon as we select the planes in the ringset
        Private m_count_original_selected_planes As Integer
        Private m_planes As List(Of AegisPlane)
        Private m_ring_set As RingSet
        Private m_parent_form As Form
        ''' <summary>
        ''' Flip value the last executed command was built with, compared against m_flip_rings to
        ''' tell whether that command is stale.
        ''' </summary>
        Private m_original_flip As Boolean
        ''' <summary>
        ''' Kept so Cancel can undo it, or so a later Apply can undo it before replacing it.
        ''' </summary>
        Private m_last_add_rings_to_ringset_command As AddRingsToRingsetCommand
        Public Event PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Public Sub NotifyPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub

        Private m_flip_rings As Boolean
        Public Property FlipRings As Boolean
            Get
                Return Me.m_flip_rings
            End Get
            Set(value As Boolean)
                ' The button properties depend on the flip value, so they are notified along with
                ' FlipRings so their bindings re-read them.
                If Me.m_flip_rings <> value Then
                    Me.m_flip_rings = value

                    NotifyPropertyChanged(FlipRingsPropertyName)
                    NotifyPropertyChanged(ApplyButtonIsEnabledPropertyName)
                    NotifyPropertyChanged(OKButtonIsEnabledPropertyName)
                End If
            End Set
        End Property

        Public ReadOnly Property ApplyButtonIsEnabled As Boolean
            Get
                Dim bool_result As Boolean
                Dim rs = m_ring_set

                ' AndAlso binds tighter than OrElse, so the last term is (command exists AndAlso
                ' flip unchanged). After an Apply with flip False, Apply stays disabled until the
                ' box is toggled, and toggling it back to False disables it again.
                Dim bNothingToApply = rs Is Nothing OrElse
                    rs.ReferenceLine Is Nothing OrElse
                    Not m_planes.Any() OrElse
                    Me.m_last_add_rings_to_ringset_command IsNot Nothing AndAlso
                        Me.m_original_flip = Me.m_flip_rings
                If bNothingToApply Then
                    bool_result = False
                Else
                    bool_result = True
                End If

                Return bool_result
            End Get
        End Property

        Public ReadOnly Property OKButtonIsEnabled As Boolean
            Get
                Dim bool_result As Boolean

                Dim rs = m_ring_set
                Dim ref_line = If(rs Is Nothing, Nothing, rs.ReferenceLine)

                ' OK ignores whether anything changed since Apply. In that case
                ' CreateNewRingCommand does nothing, and the form closes with the applied rings
                ' kept.
                Dim bNothingToApply = ref_line Is Nothing OrElse Not m_planes.Any

                If bNothingToApply Then
                    bool_result = False
                Else
                    bool_result = True
                End If

                Return bool_result
            End Get
        End Property

        Public ReadOnly Property ErrorStateMessage As String
            Get
                Dim strResult As String

                ' A zero original selection is tested first, so the no-selection message takes
                ' priority over ring set problems.
                If Me.m_planes Is Nothing OrElse Me.m_count_original_selected_planes = 0 Then
                    strResult = My.Resources.UI_Strings.str_There_are_no_selected_planes_No_rings
                ElseIf m_ring_set Is Nothing Then
                    strResult = My.Resources.UI_Strings.str_No_active_ring_set_Cannot_create_rings
                ElseIf m_ring_set.ReferenceLine Is Nothing Then
                    strResult = My.Resources.UI_Strings.str_Active_ring_set_has_no_reference_line
                Else
                    Dim i_planes As Integer = Me.m_planes.Count
                    ' Equal counts mean every selected plane crossed the reference line once.
                    If i_planes = Me.m_count_original_selected_planes Then
                        strResult = String.Format(My.Resources.UI_Strings.str_plane_selected_ring_can_be_created, i_planes)
                    Else
                        ' warn the user they've selected some lines that will not form rings
                        strResult = String.Format(My.Resources.UI_Strings.str_invalid_plane_selected_ring_can_be,
                                               Environment.NewLine,
                                               Me.m_count_original_selected_planes - i_planes,
                                               Me.m_count_original_selected_planes,
                                               i_planes)
                    End If

                End If
                Return strResult
            End Get
        End Property

        Public ReadOnly Property ErrorStateUnlessValidRingInRingSet As Boolean
            Get
                ' With no ring set, ?. yields Nothing and the Is Nothing test is True, so a
                ' missing ring set also counts as an error state.
                Return Me.m_planes.Count <> Me.m_count_original_selected_planes OrElse Me.m_ring_set?.ReferenceLine Is Nothing
            End Get
        End Property

        Private Function CommandOutOfDate() As Boolean
            ' A command is stale when none has run yet or when the flip setting differs from the
            ' one it was built with.
            Return Me.m_last_add_rings_to_ringset_command Is Nothing OrElse
                Not Me.m_original_flip = Me.m_flip_rings
        End Function

        Public Sub UndoLastCommand()
            If Me.m_last_add_rings_to_ringset_command IsNot Nothing AndAlso
                Me.m_last_add_rings_to_ringset_command.CanUndo Then
                Me.m_last_add_rings_to_ringset_command.Undo()
            End If
        End Sub

        Public Sub CreateNewRingCommand()
            ' When the current command already matches the flip setting nothing is done, so
            ' pressing Apply and then OK does not add the rings twice.
            If Me.CommandOutOfDate() Then
                ' The previous rings are undone before the new ones are created, so rings from the
                ' old flip setting do not stay next to the new ones.
                Me.UndoLastCommand()

                ' now that the existing commands have been undone, safe to create the new command
                Me.m_last_add_rings_to_ringset_command = GetAddRingsCommand(Me.m_planes, Me.m_ring_set)

                Commands.ExecuteCommandPromptForKeepChanges.Execute(Me.m_last_add_rings_to_ringset_command, Me.m_parent_form, False, New AddRingsToRingsetCommand.ErrorMessageFormatter(), Nothing)

                ' Recording the flip used here makes CommandOutOfDate and ApplyButtonIsEnabled
                ' treat this command as current.
                Me.m_original_flip = Me.m_flip_rings

                ' These states changed without going through a property setter, so the bindings
                ' are told explicitly.
                NotifyPropertyChanged(ApplyButtonIsEnabledPropertyName)
                NotifyPropertyChanged(OKButtonIsEnabledPropertyName)
            End If
        End Sub

        Private Function SelectPlanesInRingset(selected_planes As IEnumerable(Of AegisPlane),
                                               ByVal rs As RingSet) As List(Of AegisPlane)
            Dim result As New List(Of AegisPlane)
            ' An empty result disables both buttons in the ViewModel.
            If rs Is Nothing OrElse rs.ReferenceLine Is Nothing OrElse selected_planes Is Nothing Then Return result

            For Each this_plane In selected_planes
                ' find the plane/ringset reference line intersection points
                Dim int_points = Intersections.PolylineIntersectionPoints(this_plane.Plane, New Polyline(rs.ReferenceLine.points))

                ' If int_points is Nothing, the comparison gives Nothing, which If treats as
                ' False. Planes with zero or several crossings are dropped as well.
                Dim bPlaneIntersectsRingSetOnce =
                    If(int_points?.Count = 1, True, False)

                If bPlaneIntersectsRingSetOnce Then result.Add(this_plane)
            Next this_plane

            Return result
        End Function

        Private Function GetAddRingsCommand(plane_list As List(Of AegisPlane), rs As RingSet) As AddRingsToRingsetCommand
            Dim new_rings As New List(Of RingEntity)

            If Not plane_list Is Nothing AndAlso Not Me.m_ring_set Is Nothing Then
                For Each this_plane In plane_list
                    Dim new_ring As New Ring
                    ' The ring plane passes through the plane's arbitrary point. Its normal is
                    ' negated when FlipRings is set, which reverses the ring's orientation.
                    new_ring.plane = New UUBase.Common.Math.Geometry.CoordinatePlane3(this_plane.Plane.arbitraryPoint, If(Me.FlipRings, -1, 1) * this_plane.Plane.normal)

                    ' friendly wrapper for ring
                    Dim ring_entity As New RingEntity(new_ring)

                    ' collect the rings
                    new_rings.Add(ring_entity)
                Next this_plane
            End If

            ' The rings are set up for the ring set before being wrapped in the command. This also
            ' runs when the list is empty.
            Aegis.RingEntityExtensions.SetupRingsForRingset(new_rings, rs)

            Return New AddRingsToRingsetCommand(new_rings, Me.m_ring_set)
        End Function
    End Class
#End Region

    Private m_view_model As ViewModel

    ''' <summary>Rings of the ring set made at the selected planes (those crossing its reference line once).</summary>
    Public Sub New(planes As IEnumerable(Of AegisPlane), ringSet As RingSet)
        InitializeComponent()
        m_view_model = New ViewModel(planes, ringSet, Me)
        ' OnPropertyChanged pushes each checkbox change into FlipRings at once, so Apply enables
        ' as soon as the box is toggled.
        chk_flip.DataBindings.Add("Checked", m_view_model, ViewModel.FlipRingsPropertyName, False, DataSourceUpdateMode.OnPropertyChanged)
        btn_apply.DataBindings.Add("Enabled", m_view_model, ViewModel.ApplyButtonIsEnabledPropertyName)
        btn_OK.DataBindings.Add("Enabled", m_view_model, ViewModel.OKButtonIsEnabledPropertyName)
        lbl_status.DataBindings.Add("Text", m_view_model, NameOf(ViewModel.ErrorStateMessage))
        AddHandler HelpButtonClicked, AddressOf help_btn_Click
    End Sub

    Private Sub OK_btn_Click(sender As System.Object, e As System.EventArgs) Handles btn_OK.Click
        ' Applies any pending change first; the rings stay after the form closes.
        Me.m_view_model.CreateNewRingCommand()

        Me.Close()
    End Sub

    Private Sub cancel_btn_Click(sender As Object, e As EventArgs) Handles btn_cancel.Click
        ' Removes the rings added by the last Apply before closing.
        Me.m_view_model.UndoLastCommand()
        Me.Close()
    End Sub

    Private Sub apply_btn_Click(sender As Object, e As EventArgs) Handles btn_apply.Click
        Me.m_view_model.CreateNewRingCommand()
    End Sub

    Private Sub help_btn_Click(sender As Object, e As EventArgs)
        ' Reached through the title-bar help button wired up in the constructor.
        Aegis.AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_CREATE_RINGS_FROM_PLANES_WINDOW)
    End Sub
End Class
