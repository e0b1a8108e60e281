Namespace Components
    ''' <summary>
    ''' A scrolling client area whose background follows the colour theme of the program.
    ''' </summary>
    Public Class ClientPanel
        Inherits Panel

        Public Enum ThemeColor
            Blue
            Silver
            Black
        End Enum

        ''' <summary>
        ''' Holds the chosen theme; BackColor is derived from it in the setter and is not read back.
        ''' </summary>
        Private _panelThemeColor As ThemeColor

        Public Sub New()
            ' AutoScroll shows scroll bars once child controls reach past the client area.
            AutoScroll = True
            DoubleBuffered = True
            ' Going through the property rather than the field also sets the matching BackColor,
            ' so a new panel already has the Blue colour.
            PanelThemeColor = ThemeColor.Blue
        End Sub

        Public Property PanelThemeColor As ThemeColor
            Get
                Return _panelThemeColor
            End Get
            Set(ByVal value As ThemeColor)
                _panelThemeColor = value
                ' Any value other than Silver and Black falls to Case Else and gets the Blue
                ' colour, including an out-of-range integer cast to ThemeColor.
                Select Case value
                    Case ThemeColor.Silver
                        BackColor = Color.FromArgb(208, 212, 221)
                    Case ThemeColor.Black
                        BackColor = Color.FromArgb(83, 83, 83)
                    Case Else
                        BackColor = Color.FromArgb(191, 219, 255)
                End Select
            End Set
        End Property

    End Class
End Namespace
