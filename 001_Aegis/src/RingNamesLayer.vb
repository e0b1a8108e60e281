''' <summary>
''' Draws each ring's Id as a text label next to that ring's world line segment. Draw returns
''' without drawing unless the graphics, viewport, screen element and ringset are present and
''' _Settings is non-null with Show true; reading Settings creates a default settings object. Any
''' ring with no entry in RingLinesWorld throws. LeftSide places the label at p1 + (p1 - p2).norm
''' and RightSide at p2 + (p2 - p1).norm. Center uses the midpoint, so p1=(0,0,0) and p2=(4,2,0)
''' give (2,1,0). Any other value, including the default 0, alternates: an even index takes the p2
''' side and an odd index the p1 side. Each label is centred on its projected point using its
''' measured size.
''' </summary>
Public Class RingNamesLayer
    Inherits Aegis.Rendering.SceneItem

#Region " Configurable Settings "


#Region " Settings "

    Private _Settings As RingNameDisplaySettings
    Public Const PI_SETTINGS As String = "Settings"
    Public Property Settings As RingNameDisplaySettings
        Get
            If _Settings Is Nothing Then
                _Settings = New RingNameDisplaySettings
            End If
            Return _Settings
        End Get
        Set(ByVal value As RingNameDisplaySettings)
            If Object.Equals(value, _Settings) Then Return
            _Settings = value
            OnPropertyChanged(PI_SETTINGS)
        End Set
    End Property

#End Region


#Region " ScreenElement "

    Private _Element As RingMarkerScreenElement
    Public Property RingsetScreenElement As RingMarkerScreenElement
        Get
            If _Element Is Nothing Then
                _Element = New RingMarkerScreenElement
            End If
            Return _Element
        End Get
        Set(value As RingMarkerScreenElement)
            If Object.Equals(value, _Element) Then Return
            _Element = value
        End Set
    End Property

#End Region


#End Region


#Region " Public Methods "

    Public Overrides Sub Draw(g As Drawing.Graphics, viewport As UUBase.Rendering.Viewport,
                              plane As UUBase.Common.Math.Geometry.CoordinatePlane3, base_units As Boolean)

        If g Is Nothing OrElse viewport Is Nothing OrElse Me.RingsetScreenElement Is Nothing OrElse Me.RingsetScreenElement.Ringset Is Nothing Then Return

        If _Settings Is Nothing OrElse _Settings.Show = False Then Return

        For Each ring In Me.RingsetScreenElement.Ringset.RingEntities
            If Not Me.RingsetScreenElement.RingLinesWorld.ContainsKey(ring) Then
                Throw New Exception("Cannot find detected line for entity ")
            End If

            ' calculate position of the text based on the detected line, maybe print on either left or right side

            Dim im As UUBase.Common.Math.Geometry.LineSegment = RingsetScreenElement.RingLinesWorld(ring)


            Dim p1 As UUBase.Common.Math.Geometry.Point3 = im.Point
            Dim p2 As UUBase.Common.Math.Geometry.Point3 = im.SecondPoint

            Dim text_location As UUBase.Common.Math.Geometry.Point3 = New UUBase.Common.Math.Geometry.Point3(0, 0, 0)
            If Me.Settings.RingNamePosition = RingNameDisplaySettings.RingNamePositionType.LeftSide Then
                text_location = p1 + (p1 - p2).norm
            ElseIf Me.Settings.RingNamePosition = RingNameDisplaySettings.RingNamePositionType.RightSide Then
                text_location = p2 + (p2 - p1).norm
            ElseIf Settings.RingNamePosition = RingNameDisplaySettings.RingNamePositionType.Center Then
                text_location = New UUBase.Common.Math.Geometry.Point3((p2.x + p1.x) / 2, (p2.y + p1.y) / 2, (p2.z + p1.z) / 2)
            Else
                If Me.RingsetScreenElement.Ringset.RingEntities.IndexOf(ring) Mod 2 = 0 Then
                    text_location = p2 + (p2 - p1).norm
                Else
                    text_location = p1 + (p1 - p2).norm
                End If
            End If

            Dim screen_text_location As PointF = UUBase.Rendering.WorldCoordinates.Project_To_Screen(text_location, plane, viewport)

            Using myfont As Font = New Font("Century Gothic", 12)

                Dim s As SizeF = g.MeasureString(ring.Id, myfont)

                g.DrawString(ring.Id, myfont, Brushes.Black, New PointF(screen_text_location.X - (s.Width / 2), screen_text_location.Y - (s.Height / 2)))
            End Using

        Next
    End Sub

#End Region

End Class
