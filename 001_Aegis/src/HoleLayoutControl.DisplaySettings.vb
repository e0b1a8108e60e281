' Holds the display settings of the hole layout view: colors, which hole overlays are shown, how
' many light-table rings are drawn ahead and behind, their line styles, and hole scales. Nearly
' every setter follows one sequence. It compares the new value with its backing field, stores it,
' and copies it to the shared _renderer when one exists. It then calls Invalidate so the control
' repaints and raises OnPropertyChanged. Values set while _renderer is Nothing stay only in the
' backing fields of this class.
Imports System.ServiceModel
Imports System.Drawing.Drawing2D

Imports calmeZo
Imports UUBase
Imports UUBase.Common
Imports UUBase.Crosses
Imports UUBase.Common.Extensions

Imports DevExpress.XtraGrid.Columns
Imports DevComponents.Editors
Imports DevComponents.DotNetBar

Imports Aegis.Extensions
Imports UUBase.Common.ObjectStyles
Imports IREDES.Enums

Imports Aegis.Constants.Strata
Imports DevComponents.Instrumentation

Partial Public Class HoleLayoutControl
    Inherits StopeSectionControl2

    ''' <summary>
    ''' Shared by the setters below, each of which checks it for Nothing before writing to it, so
    ''' settings can be assigned before a renderer exists.
    ''' </summary>
    Private _renderer As RingRenderer2D

#Region " Colors "

    ''' <summary>
    ''' Color's &lt;&gt; operator also compares name and known-color state, so Color.Red and
    ''' Color.FromArgb(255, 255, 0, 0) count as different and trigger a full update.
    ''' </summary>
    Public Property PivotPointColor As Color
        Get
            Return Me._PivotPointColor
        End Get
        Set
            If Me._PivotPointColor <> Value Then
                Me._PivotPointColor = Value
                If Me._renderer IsNot Nothing Then
                    Me._renderer.PivotPointColor = Me._PivotPointColor
                End If

                ' Invalidate comes after the renderer is updated, so the queued repaint draws with
                ' the new color.
                Invalidate()
                ' The notification fires only when the value really changed, which keeps two-way
                ' bindings from echoing the same value back and forth.
                OnPropertyChanged("PivotPointColor")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Unlike the hole colors, this value is not passed to the renderer here; the setter only
    ''' stores it, repaints and notifies.
    ''' </summary>
    Public Property DrillMastColor As Color
        Get
            Return Me._DrillMastColor
        End Get
        Set
            If Me._DrillMastColor <> Value Then
                Me._DrillMastColor = Value

                Invalidate()
                OnPropertyChanged("DrillMastColor")
            End If
        End Set
    End Property

    Public Property HoleColor As Color
        Get
            Return Me._HoleColor
        End Get
        Set
            If Me._HoleColor <> Value Then
                Me._HoleColor = Value
                If Me._renderer IsNot Nothing Then
                    Me._renderer.HoleColor = Me._HoleColor
                End If

                Invalidate()
                OnPropertyChanged("HoleColor")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Listeners receive the property name "SurveyedHoleColor" in the notification, spelled as
    ''' written in the string below.
    ''' </summary>
    Public Property Surveyedholecolor As Color
        Get
            Return Me._surveyedholecolor
        End Get
        Set
            If Me._surveyedholecolor <> Value Then
                Me._surveyedholecolor = Value
                If Me._renderer IsNot Nothing Then
                    Me._renderer.SurveyedHoleColor = Me._surveyedholecolor
                End If

                Invalidate()
                OnPropertyChanged("SurveyedHoleColor")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Like DrillMastColor, this value is only stored, repainted and notified; no renderer member
    ''' is set here.
    ''' </summary>
    Public Property DrillDirectionIndicatorColor As Color
        Get
            Return Me._DrillDirectionIndicatorColor
        End Get
        Set
            If Me._DrillDirectionIndicatorColor <> Value Then
                Me._DrillDirectionIndicatorColor = Value
                Me.Invalidate()

                OnPropertyChanged("DrillDirectionIndicatorColor")
            End If
        End Set
    End Property

#End Region

#Region " Settings "

    ''' <summary>
    ''' This setter neither repaints nor touches the renderer; it only stores the flag and notifies.
    ''' </summary>
    Public Property CacheViewport As Boolean
        Get
            Return Me._cacheViewport
        End Get

        Set
            ' In VB, = binds tighter than Not, so this reads as Not (value = _cacheViewport), a
            ' plain inequality test.
            If Not value = Me._cacheViewport Then
                Me._cacheViewport = value

                OnPropertyChanged("CacheViewport")
            End If
        End Set
    End Property

    Public Property ShowPlannedHoles As Boolean
        Get
            Return Me._showPlannedHoles
        End Get

        Set
            If Me._showPlannedHoles <> Value Then
                Me._showPlannedHoles = Value
                ' Toggles the plan overlay on the renderer, so planned holes appear or vanish on
                ' the next paint.
                If Me._renderer IsNot Nothing Then Me._renderer.ShowPlanOverlay = Me._showPlannedHoles
                Me.Invalidate()

                OnPropertyChanged("ShowPlannedHoles")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The three planned-hole setters change single members of the renderer's PlanOverlayLineStyle
    ''' object in place rather than replacing that object.
    ''' </summary>
    Public Property PlannedHoleThickness As Single
        Get
            Return Me._plannedHoleThickness
        End Get
        Set(value As Single)
            ' Single values are compared exactly, so 1.0 and 1.0000001 count as a change and cause
            ' a repaint.
            If Not Me._plannedHoleThickness = value Then
                Me._plannedHoleThickness = value
                If Me._renderer IsNot Nothing Then
                    ' The renderer's PlanOverlayLineStyle is dereferenced directly, so it must
                    ' already exist whenever _renderer is set.
                    Me._renderer.PlanOverlayLineStyle.Thickness = value
                End If

                Me.Invalidate()

                OnPropertyChanged("PlannedHoleThickness")
            End If
        End Set
    End Property

    Public Property PlannedHoleDash As DashStyle
        Get
            Return Me._plannedHoleDash
        End Get

        Set(value As DashStyle)
            If Not Me._plannedHoleDash = value Then
                Me._plannedHoleDash = value
                If Me._renderer IsNot Nothing Then Me._renderer.PlanOverlayLineStyle.DashStyle = value
                Me.Invalidate()

                OnPropertyChanged("PlannedHoleDash")
            End If
        End Set
    End Property

    Public Property PlannedHoleColor As Color
        Get
            Return Me._plannedHoleColor
        End Get

        Set(value As Color)
            If Me._plannedHoleColor <> value Then
                Me._plannedHoleColor = value
                If Me._renderer IsNot Nothing Then Me._renderer.PlanOverlayLineStyle.Color = value

                Me.Invalidate()

                OnPropertyChanged("PlannedHoleColor")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Switches light-table hole drawing on the renderer; the ring counts and styles below set how
    ''' much of it is drawn.
    ''' </summary>
    Public Property ShowLightTableHoles As Boolean
        Get
            Return Me._showLightTableHoles
        End Get

        Set
            If Me._showLightTableHoles <> Value Then
                Me._showLightTableHoles = Value
                If Me._renderer IsNot Nothing Then Me._renderer.ShowLightTableHoles = Me._showLightTableHoles
                Me.Invalidate()

                OnPropertyChanged("ShowLightTableHoles")
            End If
        End Set
    End Property

    ''' <summary>
    ''' No range check is made, so zero or negative counts are stored and passed to the renderer as
    ''' given.
    ''' </summary>
    Public Property LightTableRingsAhead As Integer
        Get
            Return Me._lightTableRingsAhead
        End Get

        Set
            If Not Me._lightTableRingsAhead = Value Then
                Me._lightTableRingsAhead = Value
                If Me._renderer IsNot Nothing Then Me._renderer.LightTableRingsAhead = Me._lightTableRingsAhead
                Me.Invalidate()

                OnPropertyChanged("LightTableRingsAhead")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The same LineStyle2 reference is held here and by the renderer, since the setter assigns it
    ''' rather than building a new one.
    ''' </summary>
    Public Property LightTableRingsAheadLineStyle As LineStyle2
        Get
            Return Me._lightTableRingsAheadLineStyle
        End Get

        Set
            ' OrElse stops before Equals when the field is Nothing, so the first assignment always
            ' goes through. Setting Nothing onto Nothing also counts as a change.
            If Me._lightTableRingsAheadLineStyle Is Nothing OrElse
                Not Me._lightTableRingsAheadLineStyle.Equals(Value) Then

                Me._lightTableRingsAheadLineStyle = Value
                If Me._renderer IsNot Nothing Then
                    Me._renderer.LightTableRingsAheadLineStyle = Me._lightTableRingsAheadLineStyle
                End If
                Me.Invalidate()

                OnPropertyChanged("LightTableRingsAheadLineStyle")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Mirrors LightTableRingsAhead for rings behind; it is stored, forwarded, repainted and
    ''' notified in the same order.
    ''' </summary>
    Public Property LightTableRingsBehind As Integer
        Get
            Return Me._lightTableRingsBehind
        End Get

        Set
            If Not Me._lightTableRingsBehind = Value Then
                Me._lightTableRingsBehind = Value
                If Me._renderer IsNot Nothing Then Me._renderer.LightTableRingsBehind = Me._lightTableRingsBehind
                Me.Invalidate()

                OnPropertyChanged("LightTableRingsBehind")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Uses the same Nothing-or-Equals test as the ahead style; the first assignment always
    ''' updates.
    ''' </summary>
    Public Property LightTableRingsBehindLineStyle As LineStyle2
        Get
            Return Me._lightTableRingsBehindLineStyle
        End Get

        Set
            If Me._lightTableRingsBehindLineStyle Is Nothing OrElse
                Not Me._lightTableRingsBehindLineStyle.Equals(Value) Then

                Me._lightTableRingsBehindLineStyle = Value
                If Me._renderer IsNot Nothing Then
                    Me._renderer.LightTableRingsBehindLineStyle = Me._lightTableRingsBehindLineStyle
                End If
                Me.Invalidate()

                OnPropertyChanged("LightTableRingsBehindLineStyle")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Count of rings ahead whose charges are drawn; like the other counts, it takes any integer
    ''' without bounds checks.
    ''' </summary>
    Public Property LightTableRingsAheadCharges As Integer
        Get
            Return Me._lightTableRingsAheadCharges
        End Get

        Set
            If Not Me._lightTableRingsAheadCharges = Value Then
                Me._lightTableRingsAheadCharges = Value
                If Me._renderer IsNot Nothing Then
                    Me._renderer.LightTableRingsAheadCharges = Me._lightTableRingsAheadCharges
                End If
                Me.Invalidate()

                OnPropertyChanged("LightTableRingsAheadCharges")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The line style is assigned to the renderer as one object, so both sides refer to the same
    ''' LineStyle2 instance.
    ''' </summary>
    Public Property LightTableRingsAheadChargesLineStyle As LineStyle2
        Get
            Return Me._lightTableRingsAheadChargesLineStyle
        End Get

        Set
            If Me._lightTableRingsAheadChargesLineStyle Is Nothing OrElse
                Not Me._lightTableRingsAheadChargesLineStyle.Equals(Value) Then

                Me._lightTableRingsAheadChargesLineStyle = Value
                If Me._renderer IsNot Nothing Then
                    Me._renderer.LightTableRingsAheadChargesLineStyle =
                        Me._lightTableRingsAheadChargesLineStyle
                End If
                Me.Invalidate()

                OnPropertyChanged("LightTableRingsAheadChargesLineStyle")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Mirrors LightTableRingsAheadCharges for the rings behind.
    ''' </summary>
    Public Property LightTableRingsBehindCharges As Integer
        Get
            Return Me._lightTableRingsBehindCharges
        End Get

        Set
            If Not Me._lightTableRingsBehindCharges = Value Then
                Me._lightTableRingsBehindCharges = Value
                If Me._renderer IsNot Nothing Then
                    Me._renderer.LightTableRingsBehindCharges = Me._lightTableRingsBehindCharges
                End If
                Me.Invalidate()

                OnPropertyChanged("LightTableRingsBehindCharges")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The same change test as the other LineStyle2 properties applies, so a value that Equals the
    ''' current one leaves everything untouched.
    ''' </summary>
    Public Property LightTableRingsBehindChargesLineStyle As LineStyle2
        Get
            Return Me._lightTableRingsBehindChargesLineStyle
        End Get

        Set
            If Me._lightTableRingsBehindChargesLineStyle Is Nothing OrElse
                Not Me._lightTableRingsBehindChargesLineStyle.Equals(Value) Then

                Me._lightTableRingsBehindChargesLineStyle = Value
                If Me._renderer IsNot Nothing Then
                    Me._renderer.LightTableRingsBehindChargesLineStyle =
                        Me._lightTableRingsBehindChargesLineStyle
                End If
                Me.Invalidate()

                OnPropertyChanged("LightTableRingsBehindChargesLineStyle")
            End If
        End Set
    End Property

    ''' <summary>
    ''' `Not x = Value` is again an inequality test because of operator precedence.
    ''' </summary>
    Public Property ShowSlotBackground As Boolean
        Get
            Return Me._showSlotBackground
        End Get

        Set
            If Not Me._showSlotBackground = Value Then
                Me._showSlotBackground = Value
                If Me._renderer IsNot Nothing Then Me._renderer.ShowSlotBackground = Me._showSlotBackground
                Me.Invalidate()

                OnPropertyChanged("ShowSlotBackground")
            End If
        End Set
    End Property

    Public Property SlotHoleOutOfPlaneStyle As DashStyle
        Get
            Return Me._slotHoleOutOfPlaneStyle
        End Get

        Set
            If Not Me._slotHoleOutOfPlaneStyle = Value Then
                Me._slotHoleOutOfPlaneStyle = Value
                ' VB member names are case-insensitive, so the lower-case renderer member binds to
                ' the renderer's SlotHoleOutOfPlaneStyle.
                If Me._renderer IsNot Nothing Then Me._renderer.slotHoleOutOfPlaneStyle = Me._slotHoleOutOfPlaneStyle
                Me.Invalidate()

                OnPropertyChanged("SlotHoleOutOfPlaneStyle")
            End If
        End Set
    End Property

    ''' <summary>
    ''' A value of zero or less is not stored, but the rest of the setter still runs. With a scale
    ''' of 1.5, setting -2 passes the inequality test and keeps 1.5. The renderer is given 1.5
    ''' again, the control repaints, and "HoleScale" is raised though the value did not change.
    ''' </summary>
    Public Property HoleScale As Single
        Get
            Return Me._holeScale
        End Get

        Set
            If Not Me._holeScale = Value Then
                ' Only positive scales are kept, so the stored scale can never be zero or
                ' negative.
                If Value > 0 Then
                    Me._holeScale = Value
                End If

                If Me._renderer IsNot Nothing Then Me._renderer.HoleScale = Me._holeScale
                Me.Invalidate()
                OnPropertyChanged("HoleScale")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Follows the same rule as HoleScale: non-positive input is dropped, but the renderer update,
    ''' repaint and "SurveyedHoleScale" notification still happen.
    ''' </summary>
    Public Property Surveyedholescale As Single
        Get
            Return Me._surveyedholescale
        End Get
        Set
            If Me._surveyedholescale <> Value Then
                If Value > 0 Then
                    Me._surveyedholescale = Value
                End If

                If Me._renderer IsNot Nothing Then
                    Me._renderer.SurveyedHoleScale = Me._surveyedholescale
                End If
                Me.Invalidate()

                OnPropertyChanged("SurveyedHoleScale")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Dash pattern for hole lines, forwarded to the renderer's HoleLineStyle; DashStyle is an
    ''' enum, so = compares its values directly.
    ''' </summary>
    Public Property HoleLineStyle As DashStyle
        Get
            Return Me._holeLineStyle
        End Get
        Set
            If Not Me._holeLineStyle = Value Then
                Me._holeLineStyle = Value
                If Me._renderer IsNot Nothing Then Me._renderer.HoleLineStyle = Me._holeLineStyle
                Me.Invalidate()

                OnPropertyChanged("HoleLineStyle")
            End If
        End Set
    End Property

#End Region

End Class
