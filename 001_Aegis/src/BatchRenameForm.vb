' Edits a sequential naming convention in a dialog and keeps a preview list of the names it would
' produce, either one name per ring of a ring set or ten names in sequence. Each constructor sets
' the NamingConvention property, which subscribes to the convention's PropertyChanged so later
' edits rebuild the preview through RefreshPreview. The window title, set per constructor, later
' decides which help topic opens. Geometry helpers order rings by projecting each ring's hole
' collars and toes onto the line where the ring plane meets a vertical section plane through the
' ring set's reference line.
Imports System.ComponentModel
Imports UUBase.Common.Math.Geometry

Public Class BatchRenameForm : Inherits ChildFormSuperClass : Implements INotifyPropertyChanged

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Private mRootPropertyChangedFirer As CalteNor.Common.Databinding.RecursiveDataBindingController

    Private mSubjectEntity As RingEntity

    ''' <summary>
    ''' Only ring sets can be renamed - the label properties should be the same across the ring set
    ''' </summary>
    Private mSubjectRingSet As RingSet
    Public Const PI_NAMINGCONVENTION As String = "NamingConvention"
    Private mNamingConvention As UUBase.Common.Names.SequentialNamingConvention
    Private mWindowTitle As String
    Public Const PI_WINDOWTITLE As String = "WindowTitle"

    ''' <summary>
    ''' Unused at present
    ''' </summary>
    ''' <remarks></remarks>
    Enum RingNamingOriginPosition
        Toe
        Collar
    End Enum

    Private mRingNameOriginPosition As RingNamingOriginPosition

    ''' <summary>Edits a naming convention; the preview shows ten names it makes.</summary>
    Public Sub New(globalSettings As GlobalSettings, namingConvention As UUBase.Common.Names.SequentialNamingConvention)
        MyBase.New(globalSettings)
        InitializeComponent()
        ' Setting the property subscribes to the convention, but that only reacts to later
        ' changes, so RefreshPreview is called explicitly once everything is wired.
        Me.NamingConvention = namingConvention
        NamingConventionControl.NamingConvention = namingConvention
        RefreshPreview()
    End Sub

    ''' <summary>Edits the naming convention of the ring set's rings; the preview shows the name each ring gets.</summary>
    Public Sub New(globalSettings As GlobalSettings, namingConvention As UUBase.Common.Names.SequentialNamingConvention, ringSet As RingSet)
        MyBase.New(globalSettings)
        InitializeComponent()
        mSubjectRingSet = ringSet
        ' Set before the convention so the caption exists when the preview fills; the help button
        ' later matches this title by prefix.
        WindowTitle = String.Format(My.Resources.UI_Strings.str_Rename_All_Rings_in, ringSet.ID)
        Me.NamingConvention = namingConvention
        NamingConventionControl.NamingConvention = namingConvention
        RefreshPreview()
    End Sub

    ''' <summary>Edits the naming convention of the ring's holes.</summary>
    Public Sub New(globalSettings As GlobalSettings, namingConvention As UUBase.Common.Names.SequentialNamingConvention, ringEntity As RingEntity)
        ' Chains to the two-argument constructor, so mSubjectRingSet stays Nothing and the preview
        ' shows ten names rather than one per hole.
        Me.New(globalSettings, namingConvention)
        mSubjectEntity = ringEntity
        WindowTitle = String.Format(My.Resources.UI_Strings.str_Rename_all_Holes_in, ringEntity.Id)
    End Sub

    Protected Sub OnPropertyChanged(ByVal propertyName As String)

        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Public Property NamingConvention As UUBase.Common.Names.SequentialNamingConvention
        Get
            Return mNamingConvention
        End Get
        Set(value As UUBase.Common.Names.SequentialNamingConvention)
            ' Reference comparison stops a repeated assignment of the same object from adding a
            ' second handler.
            If mNamingConvention Is value Then Return

            ' The old convention is unhooked first so its later changes no longer refresh this
            ' form.
            If Not mNamingConvention Is Nothing Then
                RemoveHandler mNamingConvention.PropertyChanged, AddressOf OnReferenceObjectPropertyChanged
            End If

            mNamingConvention = value

            If Not mNamingConvention Is Nothing Then
                AddHandler mNamingConvention.PropertyChanged, AddressOf OnReferenceObjectPropertyChanged
            End If

            OnPropertyChanged(PI_NAMINGCONVENTION)
        End Set
    End Property

    Public Property WindowTitle As String
        Get
            Return mWindowTitle
        End Get
        Set(value As String)
            ' String.Compare treats two Nothing values as equal and Nothing as less than any
            ' string, so the first real title always gets through.
            If String.Compare(mWindowTitle, value) = 0 Then Return
            mWindowTitle = value
            Me.Text = mWindowTitle
            OnPropertyChanged(PI_WINDOWTITLE)
        End Set
    End Property

    Private Sub OkButton_Click(sender As Object, e As EventArgs) Handles OkButton.Click
        ' The caller reads DialogResult after the form closes to decide whether to apply the
        ' convention.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Any property name, including an empty one, triggers a full rebuild of the preview.
    ''' </summary>
    Private Sub OnReferenceObjectPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        RefreshPreview()
    End Sub

    Public Property RingNameOriginPosition As RingNamingOriginPosition
        Get
            Return mRingNameOriginPosition
        End Get
        Set(value As RingNamingOriginPosition)
            ' Stored without raising PropertyChanged, unlike the other properties.
            mRingNameOriginPosition = value
        End Set
    End Property

    ''' <summary>
    ''' Updates the ring name preview list
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RefreshPreview()
        With PreviewListBox
            .Items.Clear()
            ' The list is cleared before this check, so a Nothing convention leaves the preview
            ' empty.
            If NamingConvention Is Nothing Then Exit Sub
            Dim lVals As New List(Of String)
            ' All names below are drawn from the Clone result, never from NamingConvention
            ' directly.
            Dim lNamingConventionTemplate As UUBase.Common.Names.SequentialNamingConvention = Me.NamingConvention.Clone()


            ' A ring set with no rings falls through to the ten-name branch.
            If Not mSubjectRingSet Is Nothing AndAlso mSubjectRingSet.RingEntities.Count > 0 Then

                ' In ring mode each ring's ReferencePoint is passed to GetNextName.
                Dim lNamingConvention As New UUBase.Common.Names.RingNamingConvention(lNamingConventionTemplate)

                If Not lNamingConvention.UseReverseOrder Then
                    Dim lre As RingEntity
                    For Each lre In mSubjectRingSet.RingEntities
                        lVals.Add(lNamingConvention.GetNextName(lre.ReferencePoint))
                    Next
                Else
                    Dim lre As RingEntity
                    For Each lre In mSubjectRingSet.RingEntities
                        ' Inserting at the front reverses the order: rings A, B, C named n1, n2,
                        ' n3 are listed as n3, n2, n1.
                        lVals.Insert(0, lNamingConvention.GetNextName(lre.ReferencePoint))
                    Next
                End If
            Else
                Dim lInt As Integer
                If lNamingConventionTemplate.UseReverseOrder = False Then
                    ' 0 To 9 is inclusive, giving ten names.
                    For lInt = 0 To 9
                        lVals.Add(lNamingConventionTemplate.GetNextName())
                    Next
                Else
                    For lInt = 0 To 9
                        lVals.Insert(0, lNamingConventionTemplate.GetNextName())
                    Next
                End If

            End If

            .Items.AddRange(lVals.ToArray())

        End With
    End Sub

    ''' <summary>
    ''' Insert ring into the list of rings by the convention established
    ''' </summary>
    ''' <param name="re"></param>
    ''' <param name="ring"></param>
    ''' <remarks></remarks>
    Sub PositionRingInList(ByRef re As List(Of RingEntity), ring As RingEntity)

        Dim lLinePlane As CoordinatePlane3 = Nothing

        Dim lRingLine As UUBase.Common.Math.Geometry.Line = Nothing


        ' re is ByRef, so a Nothing list is replaced by a new one that the caller receives.
        If ring Is Nothing Then Exit Sub

        If re Is Nothing Then re = New List(Of RingEntity)


        If re.Count = 0 Then
            re.Add(ring)
            Exit Sub
        End If


        ' The section plane passes through the first point of the reference line and follows its
        ' first segment, with zero offset.
        Dim lPOR As UUBase.Common.Math.Geometry.Point3 = ring.RingSet.ReferenceLine.points(0)
        Dim lLineDirection As UUBase.Common.Math.Geometry.Vector3 = ring.RingSet.ReferenceLine.getSegmentAt(0).Direction
        lLinePlane = ComputeSectionPlane(lLineDirection, lPOR, 0)

        'Create the line used to baseline the markers:
        If Not ring.Ring.plane.IsParallelTo(lLinePlane) Then
            ' The baseline is the intersection of the section plane with the ring plane; a
            ' parallel ring leaves it Nothing.
            lRingLine = New UUBase.Common.Math.Geometry.Line(lLinePlane, ring.Ring.plane)
        End If
        ' A ring whose plane is parallel to the section plane is not added to the list.
        If lRingLine Is Nothing Then Exit Sub

        Dim lPreviousWidth As UUBase.Common.Math.Geometry.LineSegmentF = GetRingMarkerLine(ring, lLinePlane, lRingLine)
        Dim lRingInserted As Boolean = False
        Dim liStartRing As Integer


        ' Linear scan that stops at the first existing ring whose marker end P2.X is greater than
        ' the new ring's. Existing rings with a parallel plane are skipped. For example, with
        ' existing P2.X values of 2, 5 and 9 and a new value of 6, the ring is inserted at index
        ' 2.
        For liStartRing = 0 To re.Count - 1
            Dim lSpaceRing As UUBase.Common.Math.Geometry.Line = Nothing
            If Not re(liStartRing).Ring.plane.IsParallelTo(lLinePlane) Then
                lSpaceRing = New UUBase.Common.Math.Geometry.Line(lLinePlane, re(liStartRing).Ring.plane)
            End If
            If Not lSpaceRing Is Nothing Then
                Dim lRingLineWidth As UUBase.Common.Math.Geometry.LineSegmentF = GetRingMarkerLine(re(liStartRing), lLinePlane, lSpaceRing)
                If lPreviousWidth.P2.X < lRingLineWidth.P2.X Then
                    lRingInserted = True
                    Exit For
                End If
            End If
        Next

        If lRingInserted Then
            re.Insert(liStartRing, ring)
        Else
            ' No larger P2.X was found, so the ring goes last.
            re.Add(ring)
        End If
    End Sub
    ''' <summary>
    ''' The marker segment is spanned by the smallest and largest projections of every hole collar
    ''' and toe onto the intersection line, mapped into the plane's 2D coordinates.
    ''' </summary>
    Public Function GetRingMarkerLine(ring As RingEntity, plane As UUBase.Common.Math.Geometry.CoordinatePlane3, intersectionLine As UUBase.Common.Math.Geometry.Line) As UUBase.Common.Math.Geometry.LineSegmentF
        Dim ldExtents As Double = Double.NegativeInfinity
        Dim ldBaseExtents As Double = Double.PositiveInfinity

        For Each lEvent As UUBase.Common.Core.Hole In ring.Ring.Holes
            Dim ldCollarBaseLineCompo As Double = intersectionLine.getProjectionComponentOf(lEvent.Collar)
            Dim ldToeBaseLineCompo As Double = intersectionLine.getProjectionComponentOf(lEvent.Toe)
            ldBaseExtents = Math.Min(ldBaseExtents, Math.Min(ldCollarBaseLineCompo, ldToeBaseLineCompo))
            ldExtents = Math.Max(ldExtents, Math.Max(ldCollarBaseLineCompo, ldToeBaseLineCompo))
        Next

        ' A span shorter than 1 is widened. The second line uses the already updated ldExtents:
        ' for 3 and 3.4 this gives ldExtents 4.2, then ldBaseExtents 2.6.
        If ldExtents - ldBaseExtents < 1 Then
            ldExtents = 0.5 * (ldBaseExtents + ldExtents + 2)
            ldBaseExtents = 0.5 * (ldBaseExtents + ldExtents - 2)
        End If

        Return New LineSegmentF(To2d(intersectionLine.getPointAt(ldBaseExtents), plane), _
          To2d(intersectionLine.getPointAt(ldExtents), plane))

    End Function

    Public Function To2d(point As Point3, plane As UUBase.Common.Math.Geometry.CoordinatePlane3) As PointF
        ' The point is moved into the plane's local frame; its x and z become the 2D X and Y, and
        ' y is dropped.
        Dim pointInPlane As Point3 = point.transform(plane.getXYTransform())
        Return New PointF(CSng(pointInPlane.x), CSng(pointInPlane.z))
    End Function

    ''' <summary>
    ''' Builds a vertical plane along the horizontal part of direction, shifted sideways by
    ''' planePerpOffset. Nothing input returns Nothing.
    ''' </summary>
    Private Function ComputeSectionPlane(ByVal direction As Vector3, ByVal origin As Point3, ByVal planePerpOffset As Double) As CoordinatePlane3

        If direction Is Nothing OrElse origin Is Nothing Then
            Return Nothing
        End If

        ' Zeroing z before normalising keeps the plane vertical even when the reference line
        ' slopes.
        Dim lSkewCorrectedDirection As Vector3 = New Vector3(direction.x, direction.y, 0).norm()

        Dim lDirectionUpVector = Vector3.Up

        ' Crossing the horizontal direction with Up gives the horizontal normal used for the
        ' offset.
        Dim lPerpDirection As Vector3 = lSkewCorrectedDirection.crossProduct(lDirectionUpVector).norm()

        ' Make the section plane
        Return New CoordinatePlane3(origin + planePerpOffset * lPerpDirection, lSkewCorrectedDirection, lDirectionUpVector)
    End Function

    Private Sub PreviewListBox_DrawItem(sender As Object, e As DrawItemEventArgs) Handles PreviewListBox.DrawItem
        With CType(sender, ListBox)
            ' DrawItem can fire with index -1 when there is no item, so nothing is drawn then.
            If e.Index > -1 Then
                Dim item As Object = .Items(e.Index)
                e.DrawBackground()
                e.DrawFocusRectangle()
                Using sb As New SolidBrush(e.ForeColor)

                    Dim textSize As SizeF = e.Graphics.MeasureString(item.ToString, e.Font)
                    ' Text is centred in the item bounds: with a width of 200, left 0 and text
                    ' width 50, X is 75.
                    e.Graphics.DrawString(item.ToString, e.Font, sb, _
                        Convert.ToSingle(e.Bounds.Left + (e.Bounds.Width / 2.0 - textSize.Width / 2.0F)), _
                        Convert.ToSingle(e.Bounds.Top + (e.Bounds.Height / 2.0 - textSize.Height / 2.0F)))

                End Using
            End If
        End With
    End Sub

    Private Sub BatchRenameForm_HelpButtonClicked(sender As Object, e As CancelEventArgs) Handles MyBase.HelpButtonClicked

        ' The topic is chosen by a case-insensitive, current-culture prefix match on the title;
        ' any other title opens the general help.
        If mWindowTitle.StartsWith(My.Resources.UI_Strings.str_Rename_All_Holes_on1, StringComparison.CurrentCultureIgnoreCase) Then
            AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_RENAME_ALL_HOLES_OF_ACTIVE_RING_WINDOW)
        ElseIf mWindowTitle.StartsWith(My.Resources.UI_Strings.str_Rename_All_Rings_in1, StringComparison.CurrentCultureIgnoreCase) Then
            AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_RENAME_ALL_RINGS_OF_ACTIVE_RING_SET_WINDOW)
        Else
            AegisHelp.ShowHelp()
        End If

    End Sub

End Class
