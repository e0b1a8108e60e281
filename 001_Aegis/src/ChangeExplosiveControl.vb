' Lets a user pick a new explosive, and optionally an explosive to replace, from two combo boxes
' filled by a display provider. It then writes that pick onto the charges of a ring. Setting the
' provider, the explosive or the explosive to replace rebuilds both combo lists and reselects the
' held objects. User picks update the backing fields directly and raise PropertyChanged.
' ApplyToRing reads the radio buttons to choose which charges change, and it uses whatever
' explosive is currently held, Nothing included.
Imports System.Linq
Imports Aegis.My.Resources
Imports CalteNor
Imports UUBase.Common.Core
Imports System.Collections.Generic
Imports System.ComponentModel
Imports UUBase.Data.Core

''' <summary>
''' Raises PropertyChanged with the matching identifier constant whenever a selection changes,
''' whether through a public setter or a combo pick.
''' </summary>
Public Class ChangeExplosiveControl
    Implements INotifyPropertyChanged


    Public Const EXPLOSIVE_PROVIDER_PROPERTY_IDENTIFIER As String = "ExplosiveProvider"
    Private m_explosiveProvider As IDisplayProvider(Of Explosive)

    Public Property ExplosiveProvider As IDisplayProvider(Of Explosive)
        Get
            Return m_explosiveProvider
        End Get
        Set(value As IDisplayProvider(Of Explosive))
            ' Compares by reference, so assigning the same provider again skips both the rebuild
            ' and the event; the controls are repopulated before listeners are notified.
            If (m_explosiveProvider IsNot value) Then
                m_explosiveProvider = value
                PopulateControls()
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(EXPLOSIVE_PROVIDER_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

    Public Const DISPLAY_BASE_UNITS_PROPERTY_IDENTIFIER As String = "DisplayBaseUnits"
    Private m_displayUnitsInBaseUnits As Boolean

    Public Property DisplayBaseUnits As Boolean
        Get
            Return m_displayUnitsInBaseUnits
        End Get
        Set(value As Boolean)
            ' Unlike the other setters, this one does not repopulate the combos; it only stores
            ' the flag and notifies.
            If m_displayUnitsInBaseUnits <> value Then
                m_displayUnitsInBaseUnits = value
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(DISPLAY_BASE_UNITS_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

    Public Const EXPLOSIVE_PROPERTY_IDENTIFIER As String = "Explosive"
    Private m_explosive As Explosive

    Public Property Explosive As Explosive
        Get
            Return m_explosive
        End Get
        Set(value As Explosive)
            ' A different instance, even one equal in value, triggers a full rebuild of both
            ' combos.
            If m_explosive IsNot value Then
                m_explosive = value
                PopulateControls()
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(EXPLOSIVE_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

    Public Const EXPLOSIVE_TO_REPLACE_PROPERTY_IDENTIFIER As String = "ExplosiveToReplace"
    Private m_explosiveToReplace As Explosive

    Public Property ExplosiveToReplace As Explosive
        Get
            Return m_explosiveToReplace
        End Get
        Set(value As Explosive)
            If m_explosiveToReplace IsNot value Then
                m_explosiveToReplace = value
                PopulateControls()
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(EXPLOSIVE_TO_REPLACE_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Rebuilds both combo boxes from the provider's item IDs; clearing DataSource first leaves
    ''' both combos empty when no provider is set.
    ''' </summary>
    Private Sub PopulateControls()
        ' Handlers are detached during rebinding and reattached in Finally, so they come back even
        ' if binding throws.
        RemoveHandler explosiveSandComboControl.SelectionChangeCommitted, AddressOf SandComboControlSelectionChanged
        RemoveHandler OldExplosiveSandComboControl.SelectionChangeCommitted, AddressOf OldSandComboControlSelectionChanged

        Try
            explosiveSandComboControl.DataSource = Nothing
            OldExplosiveSandComboControl.DataSource = Nothing
            If (m_explosiveProvider IsNot Nothing) Then
                ' Deferred query that drops entries with a null or empty display name, sorts by ID
                ' and turns tabs into spaces, so IDs 7 "B" and 3 "A\tC" list as "A C" then "B".
                Dim comboBoxDataView = From displayID As DisplayProviderIdentification In m_explosiveProvider.ItemIDs()
                                       Where Not String.IsNullOrEmpty(displayID.DisplayName)
                                       Order By displayID.ID
                                       Select New ComboBoxDataView(Of Integer)() _
                             With {.Value = displayID.ID,
                                   .ID = displayID,
                                   .Display = displayID.DisplayName.Replace(vbTab, " ")}
                explosiveSandComboControl.DisplayMember = "Display"
                ' ValueMember is the whole identification object, so SelectedValue yields the
                ' DisplayProviderIdentification rather than the integer Value.
                explosiveSandComboControl.ValueMember = "ID"
                explosiveSandComboControl.EnableResizableDropDown = True
                explosiveSandComboControl.DataSource = comboBoxDataView.ToList
                explosiveSandComboControl.AdjustDropDownWidth()
                ' Reselects the held explosive by its UniqueID only when one is set.
                If m_explosive IsNot Nothing Then
                    explosiveSandComboControl.SetInitialSelectedID(m_explosive.UniqueID)
                End If

                OldExplosiveSandComboControl.DisplayMember = "Display"
                OldExplosiveSandComboControl.ValueMember = "ID"
                OldExplosiveSandComboControl.EnableResizableDropDown = True
                ' A second ToList runs the query again and gives this combo its own list, so the
                ' two combos do not share one binding position.
                OldExplosiveSandComboControl.DataSource = comboBoxDataView.ToList()

                OldExplosiveSandComboControl.AdjustDropDownWidth()
                If m_explosiveToReplace IsNot Nothing Then
                    OldExplosiveSandComboControl.SetInitialSelectedID(m_explosiveToReplace.UniqueID)
                End If
            End If
        Finally
            AddHandler explosiveSandComboControl.SelectionChangeCommitted, AddressOf SandComboControlSelectionChanged
            AddHandler OldExplosiveSandComboControl.SelectionChangeCommitted, AddressOf OldSandComboControlSelectionChanged
        End Try
    End Sub

    ''' <summary>
    ''' Maps the picked row back to its identification through SelectedIndex in the bound list and
    ''' fetches the explosive from the provider. It writes the field, not the property, so the
    ''' combos are not rebuilt under the user's selection.
    ''' </summary>
    Private Sub SandComboControlSelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles explosiveSandComboControl.SelectionChangeCommitted
        If explosiveSandComboControl.SelectedItem IsNot Nothing Then
            Dim explosiveId As DisplayProviderIdentification = DirectCast(explosiveSandComboControl.DataSource, IEnumerable(Of ComboBoxDataView(Of Integer)))(explosiveSandComboControl.SelectedIndex).ID
            m_explosive = Me.m_explosiveProvider.GetItem(explosiveId)

            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(EXPLOSIVE_PROPERTY_IDENTIFIER))
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the new-explosive handler but fills the explosive to replace and raises its own
    ''' identifier.
    ''' </summary>
    Private Sub OldSandComboControlSelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OldExplosiveSandComboControl.SelectionChangeCommitted
        If OldExplosiveSandComboControl.SelectedItem IsNot Nothing Then
            Dim explosiveId As DisplayProviderIdentification = DirectCast(OldExplosiveSandComboControl.DataSource, IEnumerable(Of ComboBoxDataView(Of Integer)))(OldExplosiveSandComboControl.SelectedIndex).ID
            m_explosiveToReplace = Me.m_explosiveProvider.GetItem(explosiveId)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(EXPLOSIVE_TO_REPLACE_PROPERTY_IDENTIFIER))
        End If
    End Sub

    ''' <summary>
    ''' The replace-from combo is usable only while the replace-by-type option is checked.
    ''' </summary>
    Private Sub explosiveToReplaceTypeRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles explosiveToReplaceTypeRadioButton.CheckedChanged
        OldExplosiveSandComboControl.Enabled = explosiveToReplaceTypeRadioButton.Checked
    End Sub

    ''' <summary>
    ''' Writes the held explosive onto the charges picked by the radio buttons: the first hole, the
    ''' last hole, every charge, or only charges whose explosive equals the one to replace. A
    ''' Nothing ring or inner ring does nothing.
    ''' </summary>
    Public Sub ApplyToRing(ring As RingEntity)
        Dim charge As Charge

        Try
            If ring Is Nothing Then
                Return
            End If

            If ring.Ring Is Nothing Then
                Return
            End If

            If firstHoleRadioButton.Checked Then
                ' First and Last throw on an empty hole list, and that exception passes through
                ' the bare Catch.
                For Each charge In ring.Ring.Holes.First().Charges
                    charge.Explosive = m_explosive
                Next
            ElseIf lastHoleRadioButton.Checked Then
                For Each charge In ring.Ring.Holes.Last().Charges
                    charge.Explosive = m_explosive
                Next
            Else

                For Each hole As Hole In ring.Ring.Holes
                    For Each charge In hole.Charges
                        ' If replace-by-type is checked but no explosive to replace is set, no
                        ' charge matches and only the loading parameters change.
                        If allChargesRadioButton.Checked OrElse (explosiveToReplaceTypeRadioButton.Checked AndAlso m_explosiveToReplace IsNot Nothing AndAlso charge.Explosive.Equals(m_explosiveToReplace)) Then
                            charge.Explosive = m_explosive
                        End If
                    Next
                Next

                ' The ring's loading parameters are updated only in this branch, never for
                ' first-hole or last-hole changes.
                If ring.LoadingParameters IsNot Nothing Then
                    ring.LoadingParameters.Explosive = m_explosive
                End If
            End If

            ' Listeners are told of the geometry change once, after all assignments.
            ring.notifyGeometryChange()
        Catch ex As Explosive.MissingVODException
            ' A missing VOD shows a message naming the held explosive's ID; charges changed before
            ' the exception keep their new explosive.
            MessageBox.Show(String.Format(UI_Strings.str_The_explosive_doesn_contain_any_VOD, Me.m_explosive.ID), UI_Strings.str_Explosive_Missing_VOD)
        Catch
            Throw
        End Try

    End Sub

    Public Event PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
End Class
