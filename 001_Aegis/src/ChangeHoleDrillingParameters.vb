''' <summary>
''' Form that edits the drilling parameters and hole diameter of one hole, applying each edit to the
''' live hole at once and undoing them all on close unless OK was pressed. The constructor saves the
''' hole's radius and a clone of its drilling parameters, fills the backing fields from that clone
''' or else from the selected ring, and then fills the controls. Control events feed the four
''' properties. Their setters skip unchanged values, ask BlastDeletionDeclined whether blasts
''' holding the ring may be deleted, and then write to the hole and re-drill it. The diameter combo
''' writes the radius to the hole and its charges, first saving the charge radii, and closing
''' without OK writes all saved values back.
''' </summary>
Public Class ChangeHoleDrillingParameters
    Inherits ChildFormSuperClass

    ''' <summary>
    ''' Clone taken at construction and used as the restore point on close; it stays Nothing when
    ''' there is no active hole or the hole had no parameters of its own.
    ''' </summary>
    Private _DrillingParameters As UUBase.RingGeneration.DrillingParameters
    ''' <summary>
    ''' Hole radius in metres at construction, written back on close without OK.
    ''' </summary>
    Private _Radius As Double
    ''' <summary>
    ''' Active hole being edited; the setters and the diameter combo change this object directly.
    ''' </summary>
    Private _dp As UUBase.Common.Core.Hole
    Private _ringEntityViewModel As RingEntity
    Private _okClicked As Boolean
    Private _loadingDiameters As Boolean
    ''' <summary>
    ''' Charge radii in the order of _dp.Charges, captured on the first diameter change; Nothing
    ''' means no charge radius needs restoring.
    ''' </summary>
    Private _chargeRadii As List(Of Double)

    ''' <summary>
    ''' The drilling parameters of the active hole of the active ring set's selected ring: extend to breakthrough,
    ''' ignore contacts, offset to contact, maximum length and diameter. Each change re-drills the hole; the
    ''' values it had come back unless the form is closed with OK.
    ''' </summary>
    Public Sub New(globalSettings As GlobalSettings)
        MyBase.New(globalSettings)
        InitializeComponent()
        _ringEntityViewModel = _global.ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing
        _dp = _global.InteractionObject.ActiveHole(False)
        If _dp IsNot Nothing Then
            _Radius = _dp.Radius
            _DrillingParameters = _dp.DrillingParameters?.Clone()
        End If
        ' The hole's own parameters take priority; the ring's parameters only seed the display,
        ' and if both are missing the field initialisers stay.
        Dim parameters As UUBase.RingGeneration.DrillingParameters = If(_DrillingParameters, _ringEntityViewModel?.DrillingParameters)
        If parameters IsNot Nothing Then
            ' Backing fields are set directly, not through the properties, so construction never
            ' prompts about blasts or re-drills.
            _ExtendHoleToBreakthrough = parameters.ExtendToBreakthrough
            _IgnoreContacts = parameters.IgnoreContacts
            _OffsetToContact = parameters.OffsetToContact
            _MaxHoleLength = parameters.MaxHoleLength
        End If
        For Each textbox In {UnitTxt_CoreConactOffset, UnitTxtMaxHoleLength}
            textbox.Units = New UUBase.Common.Math.Units.LengthConverter(1)
            textbox.DisplayBaseUnits = _global.ActiveProject.Metric
        Next
        ' Setting the controls raises their change events and so reaches the setters, which find
        ' the value unchanged and do nothing.
        Chk_ExtendToBreakthrough.Checked = _ExtendHoleToBreakthrough
        Chk_IgnoreContacts.Checked = _IgnoreContacts
        UnitTxt_CoreConactOffset.Value = _OffsetToContact
        UnitTxtMaxHoleLength.Value = _MaxHoleLength
        ' Loaded after _dp is known so the item matching the hole's radius can be pre-selected.
        LoadHoleDiameters()
        AddHandler Me.FormClosing, AddressOf ChangeHoleDrillingParameters_FormClosing
        AddHandler Me.HelpButtonClicked, AddressOf ChangeHoleDrillingParameters_HelpButtonClicked
    End Sub

    ''' <summary>
    ''' Holds the name of the property below.
    ''' </summary>
    Public Const PI_EXTEND_TO_BREAKTHROUGH As String = "ExtendHoleToBreakthrough"
    Private _ExtendHoleToBreakthrough As Boolean = True
    Public Property ExtendHoleToBreakthrough As Boolean
        Get
            Return _ExtendHoleToBreakthrough
        End Get
        Set(value As Boolean)
            ' Only a real change goes on, so re-checking the same value neither prompts nor
            ' re-drills.
            If _ExtendHoleToBreakthrough <> value Then

                ' The field takes the new value before the blast prompt, so after a declined
                ' prompt the form's value and the hole's value differ.
                _ExtendHoleToBreakthrough = value
                If _dp IsNot Nothing AndAlso _dp.DrillingParameters IsNot Nothing AndAlso
                    Not BlastDeletionDeclined() Then

                    _dp.DrillingParameters.ExtendToBreakthrough = _ExtendHoleToBreakthrough
                    Me._ringEntityViewModel.ReDrillSelectedHole()
                End If
            End If
        End Set
    End Property

    Public Const PI_IGNORE_CONTACTS As String = "IgnoreContacts"
    Private _IgnoreContacts As Boolean = True
    Public Property IgnoreContacts As Boolean
        Get

            Return _IgnoreContacts
        End Get
        Set(value As Boolean)
            If _IgnoreContacts <> value Then

                _IgnoreContacts = value
                ' Without an active hole that has its own parameter object, only the field
                ' changes.
                If _dp IsNot Nothing AndAlso _dp.DrillingParameters IsNot Nothing AndAlso
                    Not BlastDeletionDeclined() Then

                    _dp.DrillingParameters.IgnoreContacts = _IgnoreContacts

                    Me._ringEntityViewModel.ReDrillSelectedHole()
                End If

            End If
        End Set
    End Property

    Public Const PI_OFFSET_FROM_ORE As String = "OffsetToContact"
    Private _OffsetToContact As Double = 0.003
    Public Property OffsetToContact As Double
        Get
            Return _OffsetToContact
        End Get
        Set(value As Double)

            ' Changes under 0.0001 are dropped: from 0.003, a value of 0.0035 differs by 0.0005
            ' and is applied, while 0.00305 differs by 0.00005 and is ignored.
            If Math.Abs(value - _OffsetToContact) >= 0.0001 Then

                _OffsetToContact = value
                If _dp IsNot Nothing AndAlso _dp.DrillingParameters IsNot Nothing AndAlso
                    Not BlastDeletionDeclined() Then

                    _dp.DrillingParameters.OffsetToContact = _OffsetToContact
                    Me._ringEntityViewModel.ReDrillSelectedHole()
                End If

            End If
        End Set
    End Property

    Public Const PI_MAX_HOLE_LENGTH As String = "MaxHoleLength"
    Private _MaxHoleLength As Double = 5.0
    Public Property MaxHoleLength As Double
        Get
            Return _MaxHoleLength
        End Get
        Set(value As Double)
            ' Tolerance here is 0.001: from 5.0, a value of 5.0004 is ignored and 5.01 is applied.
            If Math.Abs(value - _MaxHoleLength) >= 0.001 Then

                _MaxHoleLength = value
                If _dp IsNot Nothing AndAlso _dp.DrillingParameters IsNot Nothing Then
                    If Not BlastDeletionDeclined() Then
                        _dp.DrillingParameters.MaxHoleLength = _MaxHoleLength
                        Me._ringEntityViewModel.ReDrillSelectedHole()
                    End If
                End If

            End If
        End Set
    End Property

    ''' <summary>
    ''' _okClicked stays False, so FormClosing undoes every change.
    ''' </summary>
    Private Sub abortButton_Click(sender As Object, e As System.EventArgs) Handles abortButton.Click
        Me.Close()
    End Sub

    Private Sub okButton_Click(sender As Object, e As System.EventArgs) Handles okButton.Click
        ' Must be set before Close because FormClosing reads it to decide whether to restore.
        _okClicked = True
        Me.Close()
    End Sub


    Private Sub ChangeHoleDrillingParameters_FormClosing(sender As Object, e As System.EventArgs)
        'When the window is closed without OK, the drilling parameters that were in place when the form was loaded are re-instated.
        'The re-instated parameters may be null, may be the same as the displayed parameters or they may be quite different!
        If Not _okClicked Then
            If _DrillingParameters Is Nothing Then
                ' The hole had no parameters of its own when the form opened, so it goes back to
                ' having none.
                _dp.DrillingParameters = Nothing
            Else
                ' Values are copied into the hole's current object instead of assigning the clone,
                ' so the snapshot never becomes shared with the hole.
                _dp.DrillingParameters.ExtendToBreakthrough = _DrillingParameters.ExtendToBreakthrough
                _dp.DrillingParameters.IgnoreContacts = _DrillingParameters.IgnoreContacts
                _dp.DrillingParameters.OffsetToContact = _DrillingParameters.OffsetToContact
                _dp.DrillingParameters.MaxHoleLength = _DrillingParameters.MaxHoleLength
            End If
            ' Restored even if the diameter never changed, in which case it equals the current
            ' value.
            _dp.Radius = _Radius
            If _chargeRadii IsNot Nothing Then
                Dim i As Integer = 0
                ' Saved radii are matched to charges by position; charges past the saved count
                ' keep their current radius.
                For Each charge In _dp.Charges
                    If i < _chargeRadii.Count Then charge.Radius = _chargeRadii(i)
                    i += 1
                Next
            End If

            ' A single re-drill applies all the restored values together.
            Me._ringEntityViewModel.ReDrillSelectedHole()
        End If

    End Sub

    Private Sub Chk_ExtendToBreakthrough_CheckValueChanged(sender As Object, e As System.EventArgs) Handles Chk_ExtendToBreakthrough.CheckedChanged
        Me.ExtendHoleToBreakthrough = Chk_ExtendToBreakthrough.Checked
    End Sub

    Private Sub Chk_IgnoreContacts_CheckValueChanged(sender As Object, e As System.EventArgs) Handles Chk_IgnoreContacts.CheckedChanged
        Me.IgnoreContacts = Chk_IgnoreContacts.Checked
    End Sub


    Private Sub UnitTxt_CoreConactOffset_RoundedValueChanged(sender As Object, e As System.EventArgs) Handles UnitTxt_CoreConactOffset.RoundedValueChanged
        ' The setter's tolerance decides whether this value changes anything.
        Me.OffsetToContact = UnitTxt_CoreConactOffset.Value
    End Sub

    Private Sub UnitTxtMaxHoleLength_RoundedValueChanged(sender As Object, e As System.EventArgs) Handles UnitTxtMaxHoleLength.RoundedValueChanged
        Me.MaxHoleLength = UnitTxtMaxHoleLength.Value
    End Sub

    ''' <summary>
    ''' Drill hole diameter changed - need to update related charges (radius)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CmbHoleDiameter_SelectedValueChanged(sender As Object, e As System.EventArgs) Handles CmbHoleDiameter.SelectedValueChanged
        Dim holeDiameterMM As Double

        ' Tag holds the diameter in millimetres, set by LoadHoleDiameters, whatever unit the label
        ' shows.
        holeDiameterMM = CDbl(TryCast(Me.CmbHoleDiameter.SelectedItem, DevComponents.DotNetBar.ButtonItem).Tag)

        If _dp IsNot Nothing AndAlso Not _loadingDiameters Then
            ' Captured only once, before the first write, so a later restore uses the radii from
            ' when the form opened.
            If _chargeRadii Is Nothing Then _chargeRadii = (From c In _dp.Charges Select c.Radius).ToList()
            ' Millimetres divided by 2000 gives the radius in metres: 102 mm becomes 0.051 m.
            _dp.Radius = holeDiameterMM / 2000 'Radius is in metres!

            'also need to update charges
            For Each charge In _dp.Charges
                charge.Radius = holeDiameterMM / 2000
            Next

            ' Notifies the ring of a manual change instead of calling ReDrillSelectedHole.
            Me._ringEntityViewModel.HolesManuallyChanged(Nothing)
        End If
    End Sub


    Private Function BlastDeletionDeclined() As Boolean

        'If blasts exist that contain the selected ring then issue a warning dialog and get a clear OK to proceed.
        'Proceeding deletes these blasts.

        'Return value true: the user declined, no change is to be applied
        'Return value false: no blasts were affected or they have been deleted

        Dim blast As Blast
        Dim blasts As IEnumerable(Of Blast)
        Dim Msg As System.Text.StringBuilder

        ' Deferred query over blasts whose ring entities include the selected ring; it is re-run
        ' by Count, the message loop and ToArray.
        blasts = From b In _global.ActiveProject.ActiveScenario.Blasts Where b.RingEntities.Intersect(New RingEntity() {_global.ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing}).Count() > 0


        If blasts.Count > 0 Then    'there are blasts containing this ring so issue a warning

            Msg = New System.Text.StringBuilder()
            Msg.AppendLine(My.Resources.UI_Strings.str_The_selected_ring_belong_to_the)
            For Each blast In blasts
                Msg.Append(If(blasts(0) Is blast, "", "") & blast.Id)
            Next
            Msg.AppendLine()
            Msg.AppendLine(My.Resources.UI_Strings.str_Delete_these_blasts1)
            If MessageBox.Show(Me, Msg.ToString(), My.Resources.UI_Strings.str_Warning, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.No Then
                Return True
            End If

            ' ToArray takes a fixed copy first, because deleting blasts changes the collection the
            ' query reads.
            For Each blastToDelete As Blast In blasts.ToArray()
                ScenarioExtensions.DeleteBlast(_global.ActiveProject.ActiveScenario, blastToDelete)
            Next

        End If

        ' Reached when no blast contains the ring or after every such blast was deleted.
        Return False

    End Function


    Private Sub LoadHoleDiameters()
        Dim msOre As Boolean
        Dim dp As UUBase.Common.Core.DrillRigHoleDiameter
        Dim s As String
        Dim mi As DevComponents.DotNetBar.ButtonItem
        ' If any link in this chain is missing, the combo stays empty and nothing is selected.
        If _global IsNot Nothing AndAlso _global.ActiveProject IsNot Nothing AndAlso _ringEntityViewModel IsNot Nothing AndAlso _ringEntityViewModel.RingSet IsNot Nothing AndAlso _ringEntityViewModel.RingSet.Drill IsNot Nothing Then

            If _ringEntityViewModel.RingSet.Drill.AvailableHoleDiameters IsNot Nothing Then
                msOre = _global.ActiveProject.Metric

                For Each dp In _ringEntityViewModel.RingSet.Drill.AvailableHoleDiameters

                    s = String.Format("", dp.HoleDiameter.ToString(), My.Resources.UI_Strings.str_mm)
                    ' For non-metric projects the label shows the diameter converted from
                    ' millimetres to inches, while Tag keeps millimetres.
                    If Not msOre Then
                        s = UUBase.Common.Math.Units.Length.Convert(dp.HoleDiameter, UUBase.Common.Math.Units.Length.Unit.Millimeter, UUBase.Common.Math.Units.Length.Unit.Inch).ToString("")
                    End If

                    mi = New DevComponents.DotNetBar.ButtonItem(s, s)
                    mi.Tag = dp.HoleDiameter
                    Me.CmbHoleDiameter.Items.Add(mi)
                    If _dp IsNot Nothing Then
                        ' An item is selected when its radius is within 0.001 m of the hole's: for
                        ' radius 0.051, 102 mm matches and 110 mm (0.055) does not; if several
                        ' match, the last one stays selected.
                        If Math.Abs(_dp.Radius - dp.HoleDiameter / 2000) < 0.001 Then
                            ' Setting SelectedIndex raises SelectedValueChanged; the loading flag
                            ' keeps it from writing the radius back to the hole and its charges.
                            _loadingDiameters = True
                            Me.CmbHoleDiameter.SelectedIndex = Me.CmbHoleDiameter.Items.IndexOf(mi)
                            _loadingDiameters = False
                        End If
                    End If
                Next

            End If

        End If

    End Sub


    Private Sub ChangeHoleDrillingParameters_HelpButtonClicked(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)
		' Runs when the title-bar help button is clicked; the handler is attached in the
		' constructor.
		AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_HOLE_DRILLING_PARAMETERS_WINDOW)
	End Sub
End Class
