' A DotNetBar drop-down button that edits an arrow line style (color, dash, thickness, start and
' end caps) through its sub-items and shows a bitmap preview of the line. Every Selected* property
' reads and writes one shared ArrowLineStyle object, which the SelectedArrowLineStyle getter
' creates on first read. Each setter ignores unchanged values, then calls an On...Changed method
' that raises the specific event, raises SelectedArrowStyleChanged and calls SetupControl.
' SetupControl redraws the preview and rebuilds all sub-items from the current values. Sub-item
' handlers write back through those same setters, so a menu pick goes through the events and
' triggers a fresh rebuild.
Imports DevComponents.DotNetBar
Imports System.Drawing.Drawing2D
Public Class CustomArrowStylePickerButton
    Inherits ButtonX

    Public Event SelectedColorChanged(ByVal sender As Object, ByVal e As EventArgs)
    Public Event SelectedDashStyleChanged(ByVal sender As Object, ByVal e As EventArgs)
    Public Event SelectedLineThicknessChanged(ByVal sender As Object, ByVal e As EventArgs)
    Public Event SelectedStartCapChanged(ByVal sender As Object, ByVal e As EventArgs)
    Public Event SelectedEndCapChanged(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Raised after each specific change event and when the whole style is replaced, so one handler
    ''' can follow every edit.
    ''' </summary>
    Public Event SelectedArrowStyleChanged(ByVal sender As Object, ByVal e As EventArgs)

    Private _AllowNoColor As Boolean
	Private _NoColorText As String
	Private _ColorIndicatorPadding As Integer
    Public Const PI_ARROW_LINESTYLE As String = "SelectedArrowLineStyle"

    ''' <summary>
    ''' Backing field for SelectedArrowLineStyle. It may still be Nothing until that getter first
    ''' runs, so other members read it through the property.
    ''' </summary>
    Private _SelectedArgs As UUBase.Common.ObjectStyles.ArrowLineStyle
    Private _ShowTransparencyOptions As Boolean
    Private _ShowColorOptions As Boolean
    Private _ShowLineStyleOptions As Boolean
    Private _ShowLineWidthOptions As Boolean

    ''' <summary>
    ''' Handlers run after the new value is stored, and before the menu is rebuilt. SetupControl
    ''' also redraws the preview, so no separate preview call is needed here.
    ''' </summary>
    Public Sub OnSelectedColorChanged()
        RaiseEvent SelectedColorChanged(Me, New EventArgs())
        RaiseEvent SelectedArrowStyleChanged(Me, New EventArgs())
        Me.SetupControl()
    End Sub

    Public Sub OnSelectedThicknessChanged()
        RaiseEvent SelectedLineThicknessChanged(Me, New EventArgs())
        RaiseEvent SelectedArrowStyleChanged(Me, New EventArgs())
        Me.SetupControl()
    End Sub

    Public Sub OnSelectedDashChanged()
        RaiseEvent SelectedDashStyleChanged(Me, New EventArgs())
        RaiseEvent SelectedArrowStyleChanged(Me, New EventArgs())
        Me.SetupControl()
    End Sub

    Public Sub OnSelectedStartCapChanged()
        RaiseEvent SelectedStartCapChanged(Me, New EventArgs())
        RaiseEvent SelectedArrowStyleChanged(Me, New EventArgs())
        Me.SetupControl()
    End Sub

    Public Sub OnSelectedEndCapChanged()
        RaiseEvent SelectedEndCapChanged(Me, New EventArgs())
        RaiseEvent SelectedArrowStyleChanged(Me, New EventArgs())
        Me.SetupControl()
    End Sub

    ''' <summary>
    ''' Used when the whole style object is replaced. Any part may have changed, so only the general
    ''' event is raised.
    ''' </summary>
    Public Sub OnSelectedArrowLineStyleChanged()
        Me.UpdatePreviewImage()
        RaiseEvent SelectedArrowStyleChanged(Me, New EventArgs())
        Me.SetupControl()
    End Sub

	Public Property AllowNoColor As Boolean
		Get
			Return Me._AllowNoColor
		End Get
		Set(ByVal value As Boolean)
            ' The equality guard stops an unchanged assignment from rebuilding every sub-item.
            If value = Me._AllowNoColor Then Return
            Me._AllowNoColor = value
            Me.SetupControl()
        End Set
	End Property

	Public Property NoColorText As String
		Get
			Return Me._NoColorText
		End Get
        Set(ByVal value As String)
            If String.Equals(Me._NoColorText, value) Then Return
            Me._NoColorText = value
            Me.SetupControl()
        End Set
	End Property

	Public Property ColorIndicatorPadding As Integer
		Get
            Return Me._ColorIndicatorPadding
        End Get
		Set(ByVal value As Integer)
            ' There is no equality guard, and only the preview is redrawn. Padding affects the
            ' preview size, not the sub-items, so the menu is left alone.
            Me._ColorIndicatorPadding = value
            Me.UpdatePreviewImage()
        End Set
	End Property

    Public Property SelectedArrowLineStyle As UUBase.Common.ObjectStyles.ArrowLineStyle
        Get
            ' Creating the style on demand means this getter never returns Nothing. The Selected*
            ' properties rely on that when they dereference it directly.
            If (Me._SelectedArgs Is Nothing) Then
                Me._SelectedArgs = New UUBase.Common.ObjectStyles.ArrowLineStyle
            End If
            Return Me._SelectedArgs
        End Get
        Set(ByVal value As UUBase.Common.ObjectStyles.ArrowLineStyle)
            ' Nothing is ignored without notice. The previous style stays in place and no event is
            ' raised.
            If value Is Nothing Then Return
            Me._SelectedArgs = value
            ' The object itself is stored. Later edits through the Selected* setters change this
            ' same instance.
            Me.OnSelectedArrowLineStyleChanged()
        End Set
    End Property

    Public Property SelectedColor As Color
		Get
			Return Me.SelectedArrowLineStyle.LineStyle.Color
		End Get
		Set(ByVal value As Color)
            ' Color equality in System.Drawing also compares the named-color state. A known color
            ' and an unnamed color with the same ARGB count as different, so the change goes
            ' through.
            If value = Me.SelectedArrowLineStyle.LineStyle.Color Then Return
            Me.SelectedArrowLineStyle.LineStyle.Color = value
            Me.OnSelectedColorChanged()
        End Set
	End Property

	Public Property SelectedDashStyle As DashStyle
		Get
			Return Me.SelectedArrowLineStyle.LineStyle.DashStyle
		End Get
		Set(ByVal value As DashStyle)
            If value = Me.SelectedArrowLineStyle.LineStyle.DashStyle Then Return
            Me.SelectedArrowLineStyle.LineStyle.DashStyle = value
            Me.OnSelectedDashChanged()
        End Set
	End Property

	Public Property SelectedLineThickness As Single
		Get
			Return Me.SelectedArrowLineStyle.LineStyle.Thickness
		End Get
		Set(ByVal value As Single)
            ' Thickness is a Single, so a tolerance is used instead of exact equality. For
            ' example, 2.00005 against 2 counts as unchanged and causes no rebuild.
            If Math.Abs((Me.SelectedArrowLineStyle.LineStyle.Thickness - value)) < 1.0E-04 Then Return
            Me.SelectedArrowLineStyle.LineStyle.Thickness = value
            Me.OnSelectedThicknessChanged()
        End Set
	End Property

	Public Property SelectedStartCap As LineCap
		Get
			Return Me.SelectedArrowLineStyle.StartCap
		End Get
		Set(ByVal value As LineCap)
            If Me.SelectedArrowLineStyle.StartCap = value Then Return
            Me.SelectedArrowLineStyle.StartCap = value
            Me.OnSelectedStartCapChanged()
        End Set
	End Property

	Public Property SelectedEndCap As LineCap
		Get
			Return Me.SelectedArrowLineStyle.EndCap
		End Get
		Set(ByVal value As LineCap)
            If Me.SelectedArrowLineStyle.EndCap = value Then Return
            Me.SelectedArrowLineStyle.EndCap = value
            Me.OnSelectedEndCapChanged()
        End Set
	End Property

	Public Property ShowTransparencyOptions As Boolean
		Get
			Return Me._ShowTransparencyOptions
		End Get
		Set(ByVal value As Boolean)
            If value = Me._ShowTransparencyOptions Then Return
            Me._ShowTransparencyOptions = value
            Me.SetupControl()
        End Set
	End Property

	Public Property ShowColorOptions As Boolean
		Get
			Return Me._ShowColorOptions
		End Get
		Set(ByVal value As Boolean)
            If value = Me._ShowColorOptions Then Return
            Me._ShowColorOptions = value
            Me.SetupControl()
        End Set
	End Property

	Public Property ShowLineStyleOptions As Boolean
		Get
			Return Me._ShowLineStyleOptions
		End Get
		Set(ByVal value As Boolean)
            If value = Me._ShowLineStyleOptions Then Return
            Me._ShowLineStyleOptions = value
            Me.SetupControl()
        End Set
	End Property


	Public Property ShowLineWidthOptions As Boolean
		Get
			Return Me._ShowLineWidthOptions
		End Get
		Set(ByVal value As Boolean)
            If Me._ShowLineWidthOptions = value Then Return
            Me._ShowLineWidthOptions = value
            Me.SetupControl()
        End Set
	End Property

	''' <summary>
	''' Shadows only takes effect when the control is used through this type. A resize made through
	''' a base-class reference or by layout does not call UpdatePreviewImage.
	''' </summary>
	Public Shadows Property Size() As Size
		Get
			Return MyBase.Size
		End Get
		Set(ByVal value As Size)
            MyBase.Size = value
            Me.UpdatePreviewImage()
        End Set
	End Property

	Public Shadows Property Width As Integer
		Get
			Return MyBase.Width
		End Get
		Set(ByVal value As Integer)
            MyBase.Width = value
            Me.UpdatePreviewImage()
        End Set
	End Property

	Public Shadows Property Height As Integer
		Get
			Return MyBase.Height
		End Get
		Set(ByVal value As Integer)
            MyBase.Height = value
            Me.UpdatePreviewImage()
        End Set
	End Property

	''' <summary>
	''' Through this type, reads always return an empty string and writes are discarded. The
	''' attributes hide the property from the designer and from IntelliSense.
	''' </summary>
	<System.ComponentModel.Browsable(False)>
	<System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
	Shadows Property Text() As String
		Get
			Return String.Empty
		End Get
        Set(ByVal value As String)

        End Set
	End Property

    ''' <summary>
    ''' Replaces the preview image and disposes the one it replaces.
    ''' </summary>
    Private Sub UpdatePreviewImage()
        ReplaceImage(Me, Me.SelectedColorImage())
    End Sub

    ''' <summary>
    ''' Sub-items are rebuilt from scratch on every call, each with new handlers bound to the
    ''' current values. The order is: swatches, no-color, more colors, opacity, dash, width, then
    ''' the two caps. The cap items are added whatever the Show* flags are.
    ''' </summary>
    Public Sub SetupControl()
        Me.UpdatePreviewImage()
        MyBase.SubItems.Clear()

        If Me.ShowColorOptions Then
            Dim colorItems As New RBGColorItems With {
                .SelectedColor = Me.SelectedColor
            }
            ' The current alpha is kept unless the color is fully transparent. With A=128, picking
            ' red gives ARGB(128,255,0,0). With A=0, for example after choosing no color, the
            ' swatch color is taken whole so the line becomes visible again.
            AddHandler colorItems.SelectedColorChanged, Sub() Me.SelectedColor = If(Me.SelectedColor.A = 0, colorItems.SelectedColor, Color.FromArgb(Me.SelectedColor.A, colorItems.SelectedColor))
            MyBase.SubItems.AddRange(colorItems.MenuItems.ToArray())
        End If

        If Me.AllowNoColor Then
            Dim item As New NoColorItem With {
                .Text = Me._NoColorText
            }
            ' Color.Transparent has A=0, so the next swatch or more-colors pick takes that item's
            ' color unchanged, alpha included.
            AddHandler item.Click, Sub() Me.SelectedColor = Color.Transparent
            MyBase.SubItems.Add(item)
        End If

        If Me.ShowColorOptions Then
            Dim moreColors As New MoreColorsItem
            ' Same alpha rule as the swatches: the current alpha is kept unless the color is fully
            ' transparent.
            AddHandler moreColors.SelectedColorChanged, Sub() Me.SelectedColor = If(Me.SelectedColor.A = 0, moreColors.SelectedColor, Color.FromArgb(Me.SelectedColor.A, moreColors.SelectedColor))
            MyBase.SubItems.Add(moreColors)
        End If

        If Me.ShowTransparencyOptions Then
            Dim opacity As New OpacityItem With {
                .SelectedColor = Me.SelectedColor,
                .SelectedAlpha = Me.SelectedColor.A,
                .BeginGroup = True
            }
            ' The opacity item's color replaces the selected color as a whole, alpha included.
            AddHandler opacity.SelectedOpacityChanged, Sub() Me.SelectedColor = opacity.SelectedColor
            MyBase.SubItems.Add(opacity)
        End If

        If Me.ShowLineStyleOptions Then
            Dim lineDashStyle As New DashStyleItem With {
                .SelectedDashStyle = Me.SelectedDashStyle
            }
            AddHandler lineDashStyle.SelectedDashChanged, Sub() Me.SelectedDashStyle = lineDashStyle.SelectedDashStyle
            MyBase.SubItems.Add(lineDashStyle)
        End If

        If Me.ShowLineWidthOptions Then
            Dim lineWidth As New LineWidthItem With {
                .SelectedLineWeight = Me.SelectedLineThickness
            }
            ' The converted value still passes through the thickness setter's tolerance check.
            AddHandler lineWidth.SelectedWidthChanged, Sub() Me.SelectedLineThickness = CSng(lineWidth.SelectedLineWeight)
            MyBase.SubItems.Add(lineWidth)
        End If

        ' BeginGroup places the cap pair in its own group, below the color and line options.
        Dim lineStartCap As New LineCapItem With {
            .SelectedLineCap = Me.SelectedStartCap,
            .IsStartCap = True,
            .BeginGroup = True
        }
        AddHandler lineStartCap.SelectedLineCapChanged, Sub() Me.SelectedStartCap = lineStartCap.SelectedLineCap
        MyBase.SubItems.Add(lineStartCap)
        Dim lineEndCap As New LineCapItem With {
            .SelectedLineCap = Me.SelectedEndCap,
            .IsStartCap = False
        }
        AddHandler lineEndCap.SelectedLineCapChanged, Sub() Me.SelectedEndCap = lineEndCap.SelectedLineCap
        MyBase.SubItems.Add(lineEndCap)
    End Sub

    ''' <summary>
    ''' Preview width is Width - 12 - (2*padding + 2), and height is Height - 2*padding. For
    ''' example, Width 100, Height 24 and padding 3 give an 80 by 18 image. Height 6 with padding 3
    ''' gives height 0, so Nothing is returned.
    ''' </summary>
    Public Function SelectedColorImage() As Image
        If Me.Height < 0 Then Return Nothing
        If Me.Width < 0 Then Return Nothing
        Dim imageWidth As Integer = (Me.Size.Width - 12 - ((2 * Me._ColorIndicatorPadding) + 2))
        Dim imageHeight As Integer = (Me.Size.Height - (2 * Me._ColorIndicatorPadding))
        If imageHeight <= 0 Then Return Nothing
        If imageWidth <= 0 Then Return Nothing
        ' The bitmap is returned undisposed. UpdatePreviewImage passes it to ReplaceImage.
        Dim bmp As New Bitmap(imageWidth, imageHeight)
        Using canvas As Graphics = Graphics.FromImage(bmp)
            Using linePen As New Pen(Me.SelectedArrowLineStyle.LineStyle.Color, Me.SelectedArrowLineStyle.LineStyle.Thickness) With {
                        .DashStyle = Me.SelectedArrowLineStyle.LineStyle.DashStyle,
                        .EndCap = Me.SelectedArrowLineStyle.EndCap,
                        .StartCap = Me.SelectedArrowLineStyle.StartCap
            }
                ' A horizontal line is drawn at mid-height, inset from each end by the thickness.
                ' With thickness 2 and an 80 by 18 image, it runs from x=2 to x=78 at y=9.
                canvas.DrawLine(linePen,
                              Me.SelectedArrowLineStyle.LineStyle.Thickness,
                              CSng(imageHeight / 2), imageWidth - Me.SelectedArrowLineStyle.LineStyle.Thickness,
                              CSng(imageHeight / 2))

            End Using
        End Using
        Return bmp
    End Function
End Class
