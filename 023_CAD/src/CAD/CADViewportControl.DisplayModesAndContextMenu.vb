' Adds display settings and a right-click menu to the CAD viewport control, turning bindable flags
' and a quality level into Eyeshot display settings on CADViewport. Each property setter returns
' early when the value is unchanged. Otherwise it stores its backing field, pushes the change into
' the viewport's Rendered, Shaded or Wireframe settings, and raises PropertyChanged with a name
' taken from StringLookup. Wireframe and DrawSurface share UpdateDisplayMode, which combines both
' flags into one display type. SelectionMode and the Rotate and Pan menu handlers all write
' CADViewport.ActionMode, so each clears the menu checks that no longer match the mode it sets.
Imports System.ComponentModel
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Graphics
Imports Features
Imports Localization

Namespace UU_CAD
Partial Public Class CADViewportControl
    Inherits UserControl

    Private _propertyChangedHandler As PropertyChangedEventHandler

#Region "Properties"

    ''' <summary>
    ''' The getter derives its answer from ActionMode, not from _selectionModeEnabled, so it reads
    ''' False as soon as the Rotate or Pan menu handler replaces the action mode.
    ''' </summary>
    Public Property SelectionMode As Boolean
        Get
            Return CADViewport.ActionMode = actionType.SelectVisibleByPick
        End Get
        Set
            ' This compares the current mode with the requested value. For example, setting True
            ' while ActionMode is already SelectVisibleByPick exits before any entity, toolbar or
            ' menu state changes.
            If (CADViewport.ActionMode = actionType.SelectVisibleByPick) = value Then
                Exit Property
            End If
            ' These are the menu items that BuildContextMenu creates, so this setter needs the
            ' menu to have been built first. Their checks are cleared because the action mode is
            ' about to be replaced.
            Me.ZoomModeMenuItem.Checked = False
            Me.PanModeMenuItem.Checked = False

            ' Deselect entities
            For Each entity As Entity In CADViewport.Entities
                ' Selection is cleared on every entity both when entering and when leaving
                ' selection mode, so no pick survives the switch.
                entity.Selected = False
            Next

            ' Buttons are matched by comparing their Name with the localized str_Select text.
            ' Every match takes the new state, and if none matches, no button changes.
            For Each button As devDept.Eyeshot.ToolBarButton In CADViewport.ActiveViewport.ToolBar.Buttons
                If button.Name = Resources2.str_Select Then
                    button.Pushed = value
                End If
            Next

            If value Then
                CADViewport.ActionMode = actionType.SelectVisibleByPick
            Else
                CADViewport.ActionMode = actionType.None
                ' Leaving selection mode restores Measuring from _isMeasuring rather than simply
                ' switching it off.
                Measuring = _isMeasuring
            End If
            ' The redraw is requested after both branches so that the cleared selection is shown
            ' whichever way the mode went.
            CADViewport.Invalidate()
            ' The field is written last, after ActionMode has changed. The getter does not read
            ' this field.
            _selectionModeEnabled = value

        End Set
    End Property

#End Region

#Region "Other Commands"

    ''' <summary>
    ''' This is one of the two flags that UpdateDisplayMode combines, so changing it can switch to
    ''' any of four display types depending on DrawSurface.
    ''' </summary>
    Public Property Wireframe As Boolean
        Get
            Return Me._isWireframe
        End Get
        Set
            If Me._isWireframe <> value Then
                Me._isWireframe = value
                Me.UpdateDisplayMode()
                ' The delegate is copied to a local before the null check, so a listener that
                ' unsubscribes between the check and the call cannot cause a null invoke.
                Dim handler As PropertyChangedEventHandler = Me.PropertyChangedEvent
                If (handler IsNot Nothing) Then
                    ' Listeners match on this name string from StringLookup, so the index passed
                    ' to sn decides which property they see as changed.
                    handler.Invoke(Me, New PropertyChangedEventArgs(StringLookup.sn(368)))
                End If
            End If
        End Set
    End Property


    ''' <summary>
    ''' This is the second input to UpdateDisplayMode. For example, turning it off while Wireframe
    ''' is False switches the active viewport to HiddenLines.
    ''' </summary>
    Public Property DrawSurface As Boolean
        Get
            Return Me._drawSurfaceEnabled
        End Get
        Set
            If Me._drawSurfaceEnabled <> value Then
                Me._drawSurfaceEnabled = value
                Me.UpdateDisplayMode()
                Dim handler As PropertyChangedEventHandler = Me.PropertyChangedEvent
                If (handler IsNot Nothing) Then
                    handler.Invoke(Me, New PropertyChangedEventArgs(StringLookup.sn(372)))
                End If
            End If
        End Set
    End Property


    ''' <summary>
    ''' Both branches build a new BackfaceSettings with Gray and differ only in the color method
    ''' value, 2 when on and 1 when off. ConfigureViewport also sets method 1, so off matches the
    ''' startup setting.
    ''' </summary>
    Public Property ShowBackfaceAsGray As Boolean
        Get
            Return Me._backfaceAsGrayEnabled
        End Get
        Set
            If value <> Me._backfaceAsGrayEnabled Then
                Me._backfaceAsGrayEnabled = value
                If Me._backfaceAsGrayEnabled Then
                    Me.CADViewport.Backface = New BackfaceSettings(CType(2, backfaceColorMethodType), System.Drawing.Color.Gray)
                Else
                    Me.CADViewport.Backface = New BackfaceSettings(CType(1, backfaceColorMethodType), System.Drawing.Color.Gray)
                End If
                Me.CADViewport.Invalidate()
                Dim handler As PropertyChangedEventHandler = Me.PropertyChangedEvent
                If (handler IsNot Nothing) Then
                    handler.Invoke(Me, New PropertyChangedEventArgs(StringLookup.sn(376)))
                End If
            End If
        End Set
    End Property


    ''' <summary>
    ''' The flag is copied into all three display-mode settings, so it holds whichever of Rendered,
    ''' Shaded or Wireframe UpdateDisplayMode picks. ApplyRenderingQuality later overwrites
    ''' ShowEdges on Rendered and Shaded without touching _edgesEnabled.
    ''' </summary>
    Public Property ShowEdges As Boolean
        Get
            Return Me._edgesEnabled
        End Get
        Set
            If Me._edgesEnabled <> value Then
                Me._edgesEnabled = value
                Dim dmsArray As DisplayModeSettings() = New DisplayModeSettings() {CADViewport.Rendered, CADViewport.Shaded, CADViewport.Wireframe}
                For i = 0 To dmsArray.Length - 1
                    dmsArray(i).ShowEdges = Me._edgesEnabled
                Next
                Dim handler As PropertyChangedEventHandler = Me.PropertyChangedEvent
                If (handler IsNot Nothing) Then
                    handler.Invoke(Me, New PropertyChangedEventArgs(StringLookup.sn(380)))
                End If
            End If
        End Set
    End Property


    ''' <summary>
    ''' Only the Rendered settings are changed here. Shaded keeps the silhouette mode last set by
    ''' ApplyRenderingQuality, and that method can also overwrite Rendered without updating
    ''' _isShowSilhouettes.
    ''' </summary>
    Public Property ShowSilhouettes As Boolean
        Get
            Return Me._isShowSilhouettes
        End Get
        Set
            If Me._isShowSilhouettes <> value Then
                Me._isShowSilhouettes = value
                ' This toggle works through the rendered silhouette drawing mode: on draws them
                ' always, off removes them.
                If Me._isShowSilhouettes Then
                    CADViewport.Rendered.SilhouettesDrawingMode = silhouettesDrawingType.Always
                Else
                    CADViewport.Rendered.SilhouettesDrawingMode = silhouettesDrawingType.None
                End If
                Dim handler As PropertyChangedEventHandler = Me.PropertyChangedEvent
                If (handler IsNot Nothing) Then
                    handler.Invoke(Me, New PropertyChangedEventArgs(StringLookup.sn(384)))
                End If
            End If
        End Set
    End Property


    ''' <summary>
    ''' The two flags map to four display types: Wireframe off with surface gives Rendered, off
    ''' without surface gives HiddenLines, on with surface gives Shaded, and on without surface
    ''' gives Wireframe. Only the active viewport is changed.
    ''' </summary>
    Private Sub UpdateDisplayMode()
        If (Not Me._isWireframe) Then
            If Me._drawSurfaceEnabled Then
                Me.CADViewport.ActiveViewport.DisplayMode = displayType.Rendered
            Else
                Me.CADViewport.ActiveViewport.DisplayMode = displayType.HiddenLines
            End If
        ElseIf Me._drawSurfaceEnabled Then
            Me.CADViewport.ActiveViewport.DisplayMode = displayType.Shaded
        Else
            Me.CADViewport.ActiveViewport.DisplayMode = displayType.Wireframe
        End If
        Me.CADViewport.Invalidate()
    End Sub


    ''' <summary>
    ''' Because an unchanged value returns early, an initial _renderingQuality is not pushed into
    ''' the viewport through this setter until the value actually changes.
    ''' </summary>
    Public Property RenderingQuality As CADRenderingQuality
        Get
            Return Me._renderingQuality
        End Get
        Set
            If (Me._renderingQuality <> value) Then
                Me._renderingQuality = value
                Me.ApplyRenderingQuality(Me._renderingQuality)
                Dim handler As PropertyChangedEventHandler = Me.PropertyChangedEvent
                If (handler IsNot Nothing) Then
                    handler.Invoke(Me, New PropertyChangedEventArgs(StringLookup.sn(388)))
                End If
            End If
        End Set
    End Property


    ''' <summary>
    ''' Each preset writes the same six settings: edges, shadow mode and silhouettes on both
    ''' Rendered and Shaded, then environment mapping, planar reflections and shadow quality on
    ''' Rendered only. A quality value that matches none of the three cases changes nothing.
    ''' </summary>
    Private Sub ApplyRenderingQuality(quality As CADRenderingQuality)
        Dim settingsArray As DisplayModeSettingsShaded()
        Select Case quality
            ' Low turns everything off and sets realistic shadow quality to Low.
            Case CADRenderingQuality.LowQuality
                Dim settingsArrayArray As DisplayModeSettingsShaded() = New DisplayModeSettingsShaded() {Me.CADViewport.Rendered, Me.CADViewport.Shaded}
                For i = 0 To settingsArrayArray.Length - 1
                    Dim displaySetting As DisplayModeSettingsShaded = settingsArrayArray(i)
                    displaySetting.ShowEdges = False
                    displaySetting.ShadowMode = shadowType.None
                    displaySetting.SilhouettesDrawingMode = silhouettesDrawingType.None
                Next
                Me.CADViewport.Rendered.EnvironmentMapping = False
                Me.CADViewport.Rendered.PlanarReflections = False
                Me.CADViewport.Rendered.RealisticShadowQuality = realisticShadowQualityType.Low
            ' High uses realistic shadows, last-frame silhouettes, environment mapping and planar
            ' reflections.
            Case CADRenderingQuality.HighQuality
                settingsArray = New DisplayModeSettingsShaded() {Me.CADViewport.Rendered, Me.CADViewport.Shaded}
                For i = 0 To settingsArray.Length - 1
                    Dim displayModeSettingsShaded As DisplayModeSettingsShaded = settingsArray(i)
                    displayModeSettingsShaded.ShowEdges = True
                    displayModeSettingsShaded.ShadowMode = shadowType.Realistic
                    displayModeSettingsShaded.SilhouettesDrawingMode = silhouettesDrawingType.LastFrame
                Next
                Me.CADViewport.Rendered.EnvironmentMapping = True
                Me.CADViewport.Rendered.PlanarReflections = True
                Me.CADViewport.Rendered.RealisticShadowQuality = realisticShadowQualityType.High
            ' Medium sits between the other two: planar shadows, silhouettes drawn always,
            ' environment mapping kept on but planar reflections off.
            Case CADRenderingQuality.MediumQuality
                settingsArray = New DisplayModeSettingsShaded() {Me.CADViewport.Rendered, Me.CADViewport.Shaded}
                For i = 0 To settingsArray.Length - 1
                    Dim displayModeSettingsShaded As DisplayModeSettingsShaded = settingsArray(i)
                    displayModeSettingsShaded.ShowEdges = True
                    displayModeSettingsShaded.ShadowMode = shadowType.Planar
                    displayModeSettingsShaded.SilhouettesDrawingMode = silhouettesDrawingType.Always
                Next
                Me.CADViewport.Rendered.EnvironmentMapping = True
                Me.CADViewport.Rendered.PlanarReflections = False
                Me.CADViewport.Rendered.RealisticShadowQuality = realisticShadowQualityType.Medium
        End Select
    End Sub


    ''' <summary>
    ''' A Nothing design is ignored. Otherwise the camera starts perspective and isometric with
    ''' turntable rotation.
    ''' </summary>
    Private Sub ConfigureViewport(ByVal design As devDept.Eyeshot.Design)
        If design Is Nothing Then
            Exit Sub
        End If
        design.ActiveViewport.Camera.ProjectionMode = projectionType.Perspective
        design.SetView(viewType.Isometric)
        design.ActiveViewport.Rotate.RotationMode = rotationType.Turntable
        design.Backface.ColorMethod = CType(1, backfaceColorMethodType)
        ' All three navigation actions use the middle button, told apart by modifier: no key pans,
        ' Ctrl rotates, Shift zooms.
        design.ActiveViewport.Pan.MouseButton = New MouseButton(MouseButtons.Middle, modifierKeys.None)
        design.ActiveViewport.Rotate.MouseButton = New MouseButton(MouseButtons.Middle, devDept.Eyeshot.modifierKeys.Ctrl)
        design.ActiveViewport.Zoom.MouseButton = New MouseButton(MouseButtons.Middle, modifierKeys.Shift)
        design.Selection.ColorDynamic = System.Drawing.Color.White
        design.ActiveViewport.OriginSymbol.Visible = False
        design.ActiveViewport.Grid.Visible = False
        design.AccurateTransparency = False
        design.MinimumFramerate = 0
    End Sub


    ''' <summary>
    ''' Each call builds a new ContextMenuStrip and replaces _contextMenu. Every view item shares
    ''' OnViewMenuItemClick and carries its ViewTypeEnum in Tag.
    ''' </summary>
    Private Sub BuildContextMenu()
        ' Create the context menu
        Me._contextMenu = New ContextMenuStrip

        ' Create views menu
        Dim viewsMenu = New ToolStripMenuItem(Resources2.str_Views)
        Me._contextMenu.Items.Add(viewsMenu)

        ' Create submenus for views
        viewsMenu.DropDownItems.AddRange(New ToolStripItem() {
            Me.CreateViewMenuItem(Resources2.str_Top, ViewTypeEnum.Top),
            Me.CreateViewMenuItem(Resources2.str_Top_Up_is_North, ViewTypeEnum.TopUpNorth),
            Me.CreateViewMenuItem(Resources2.str_Horizontal, ViewTypeEnum.Horizontal),
            Me.CreateViewMenuItem(Resources2.str_Bottom, ViewTypeEnum.Bottom),
            Me.CreateViewMenuItem(Resources2.str_Bottom_Up_is_North, ViewTypeEnum.BottomUpNorth),
            Me.CreateViewMenuItem(Resources2.str_North, ViewTypeEnum.North),
            Me.CreateViewMenuItem(Resources2.str_South, ViewTypeEnum.South),
            Me.CreateViewMenuItem(Resources2.str_East, ViewTypeEnum.East),
            Me.CreateViewMenuItem(Resources2.str_West, ViewTypeEnum.West),
            Me.CreateViewMenuItem(Resources2.str_North_East, ViewTypeEnum.NorthEast),
            Me.CreateViewMenuItem(Resources2.str_North_West, ViewTypeEnum.NorthWest),
            Me.CreateViewMenuItem(Resources2.str_South_East, ViewTypeEnum.SouthEast),
            Me.CreateViewMenuItem(Resources2.str_South_West, ViewTypeEnum.SouthWest)})
        ' The item captioned Rotate is stored in ZoomModeMenuItem, and OnRotateClick and
        ' SelectionMode both use that field.
        Me.ZoomModeMenuItem = New ToolStripMenuItem(Resources2.str_Rotate, Nothing, AddressOf OnRotateClick)

        ' Add menu items to ContextMenuStrip
        Me._contextMenu.Items.Add(Me.ZoomModeMenuItem)

        Me.PanModeMenuItem = New ToolStripMenuItem(Resources2.str_Pan, Nothing, AddressOf Me.OnPanClick)
        Me._contextMenu.Items.Add(Me.PanModeMenuItem)
        Me._measureMenuItem = New ToolStripMenuItem(Resources2.str_Measure, Nothing, AddressOf Me.OnMeasureClick)
        Me._contextMenu.Items.Add(Me._measureMenuItem)
        Me._zoomFitMenuItem = New ToolStripMenuItem(Resources2.str_Zoom_Fit, Nothing, AddressOf Me.OnZoomFitClick)
        Me._contextMenu.Items.Add(Me._zoomFitMenuItem)
        Me._changeColorMenuItem = New ToolStripMenuItem(Resources2.str_Change_Viewport_Color, Nothing, AddressOf Me.OnPickColorClick)
        Me._contextMenu.Items.Add(Me._changeColorMenuItem)
        Me.RenderingQualityMenu = New ToolStripMenuItem(Resources2.str_Render_Quality)
        ' The three quality items take their checks from _renderingQuality when the menu is built,
        ' so exactly one is checked if the value is one of the three presets.
        Me.HighQualityMenuItem = New ToolStripMenuItem(Resources2.str_High_Quality, Nothing, AddressOf Me.OnSetHighQualityClick, StringLookup.sn(392)) With {.Checked = (Me._renderingQuality = CADRenderingQuality.HighQuality)}
        Me.RenderingQualityMenu.DropDownItems.Add(Me.HighQualityMenuItem)
        Me.MediumQualityMenuItem = New ToolStripMenuItem(Resources2.str_Medium_Quality, Nothing, AddressOf Me.OnSetMediumQualityClick, StringLookup.sn(396)) With {.Checked = (Me._renderingQuality = CADRenderingQuality.MediumQuality)}
        Me.RenderingQualityMenu.DropDownItems.Add(Me.MediumQualityMenuItem)
        Me.LowQualityMenuItem = New ToolStripMenuItem(Resources2.str_Low_Quality, Nothing, AddressOf Me.OnSetLowQualityClick, StringLookup.sn(400)) With {.Checked = (Me._renderingQuality = CADRenderingQuality.LowQuality)}
        Me.RenderingQualityMenu.DropDownItems.Add(Me.LowQualityMenuItem)
        Me._contextMenu.Items.Add(Me.RenderingQualityMenu)
        Me._copyViewMenuItem = New ToolStripMenuItem(Resources2.str_Copy_view_to_clipboard, Nothing, AddressOf Me.OnCopyRasterClick, StringLookup.sn(404))
        Me._contextMenu.Items.Add(Me._copyViewMenuItem)
        Me._cancelContextMenuItem = New ToolStripMenuItem(Resources2.str_Cancel, Nothing, AddressOf Me.OnCancelContextMenuItemSelected)
        ' The Cancel item starts hidden.
        Me._cancelContextMenuItem.Visible = False
        Me._contextMenu.Items.Add(Me._cancelContextMenuItem)
        ' The Opening handler is attached only after every item exists.
        AddHandler Me._contextMenu.Opening, AddressOf Me.OnContextMenuOpening
    End Sub


    ''' <summary>
    ''' The click toggles the check. Turning it on sets Rotate and unchecks Pan. Turning it off
    ''' resets ActionMode to None rather than to any earlier mode.
    ''' </summary>
    Private Sub OnRotateClick(ByVal sender As Object, ByVal e As EventArgs)
        Me.ZoomModeMenuItem.Checked = Not Me.ZoomModeMenuItem.Checked
        If Me.ZoomModeMenuItem.Checked Then
            Me.CADViewport.ActionMode = actionType.Rotate
            Me.PanModeMenuItem.Checked = False
        Else
            Me.CADViewport.ActionMode = actionType.None
        End If
    End Sub


    ''' <summary>
    ''' This mirrors OnRotateClick: Pan and Rotate exclude each other through their checks and the
    ''' single ActionMode.
    ''' </summary>
    Private Sub OnPanClick(ByVal sender As Object, ByVal e As EventArgs)
        Me.PanModeMenuItem.Checked = Not Me.PanModeMenuItem.Checked
        If Me.PanModeMenuItem.Checked Then
            Me.CADViewport.ActionMode = actionType.Pan
            Me.ZoomModeMenuItem.Checked = False
        Else
            Me.CADViewport.ActionMode = actionType.None
        End If
    End Sub


    ''' <summary>
    ''' The click flips SectionView, so repeated clicks alternate the state.
    ''' </summary>
    Private Sub OnSectionViewClick(ByVal sender As Object, ByVal e As EventArgs)
        Me.SectionView = Not Me.SectionView
    End Sub


    ''' <summary>
    ''' The click flips Measuring.
    ''' </summary>
    Private Sub OnMeasureClick(ByVal sender As Object, ByVal e As EventArgs)
        Me.Measuring = Not Me.Measuring
    End Sub


    ''' <summary>
    ''' The view is carried in Tag, so one shared click handler serves every view item.
    ''' </summary>
    Private Function CreateViewMenuItem(ByVal caption As String, ByVal view As ViewTypeEnum) As ToolStripMenuItem
        Return New ToolStripMenuItem(caption, Nothing, AddressOf OnViewMenuItemClick) With {.Tag = view}
    End Function

#End Region

End Class
End Namespace
