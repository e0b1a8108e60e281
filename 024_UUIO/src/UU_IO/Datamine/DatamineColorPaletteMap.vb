' Fills the inherited ColorMap with a fixed table that maps integer keys 0 through 65 to RGB
' colors, by overriding the ColorPaletteMap initialization hook. The table is identical on every
' call, so repeated initialization produces the same map.
Imports calmeZo.Utilities.Colors

Namespace UU_IO.Datamine
Public Class DatamineColorPaletteMap
	Inherits ColorPaletteMap

	''' <summary>
	''' Assigns a new dictionary rather than adding to the existing one, so any entries present
	''' before this runs are discarded.
	''' </summary>
	Protected Overrides Sub InitializeColorPalette()
		' Color.FromArgb with three arguments gives fully opaque colors. Keys run contiguously
		' from 0 to 65, so any other key has no entry. Several keys share a color: 1, 12 and 59
		' through 64 are all white, 0 and 65 are both black, and 2 and 9 are both pure red. A
		' color therefore cannot be mapped back to a unique key.
		Me.ColorMap = New Dictionary(Of Integer, Color) From {
			{0, Color.FromArgb(0, 0, 0)},
			{1, Color.FromArgb(255, 255, 255)},
			{2, Color.FromArgb(255, 0, 0)},
			{3, Color.FromArgb(255, 127, 0)},
			{4, Color.FromArgb(255, 191, 0)},
			{5, Color.FromArgb(0, 204, 51)},
			{6, Color.FromArgb(0, 191, 255)},
			{7, Color.FromArgb(127, 0, 255)},
			{8, Color.FromArgb(204, 0, 204)},
			{9, Color.FromArgb(255, 0, 0)},
			{10, Color.FromArgb(0, 255, 0)},
			{11, Color.FromArgb(0, 0, 255)},
			{12, Color.FromArgb(255, 255, 255)},
			{13, Color.FromArgb(192, 192, 192)},
			{14, Color.FromArgb(132, 132, 132)},
			{15, Color.FromArgb(91, 91, 91)},
			{16, Color.FromArgb(63, 127, 111)},
			{17, Color.FromArgb(255, 127, 191)},
			{18, Color.FromArgb(255, 0, 63)},
			{19, Color.FromArgb(204, 0, 51)},
			{20, Color.FromArgb(153, 0, 38)},
			{21, Color.FromArgb(127, 0, 31)},
			{22, Color.FromArgb(76, 0, 19)},
			{23, Color.FromArgb(255, 191, 127)},
			{24, Color.FromArgb(153, 38, 0)},
			{25, Color.FromArgb(204, 153, 0)},
			{26, Color.FromArgb(153, 114, 0)},
			{27, Color.FromArgb(204, 102, 0)},
			{28, Color.FromArgb(127, 63, 0)},
			{29, Color.FromArgb(255, 255, 127)},
			{30, Color.FromArgb(223, 255, 127)},
			{31, Color.FromArgb(255, 255, 0)},
			{32, Color.FromArgb(204, 204, 0)},
			{33, Color.FromArgb(178, 204, 102)},
			{34, Color.FromArgb(153, 204, 102)},
			{35, Color.FromArgb(159, 255, 127)},
			{36, Color.FromArgb(127, 255, 159)},
			{37, Color.FromArgb(127, 255, 127)},
			{38, Color.FromArgb(0, 153, 38)},
			{39, Color.FromArgb(0, 127, 63)},
			{40, Color.FromArgb(0, 76, 19)},
			{41, Color.FromArgb(0, 255, 191)},
			{42, Color.FromArgb(127, 255, 223)},
			{43, Color.FromArgb(0, 255, 255)},
			{44, Color.FromArgb(0, 153, 204)},
			{45, Color.FromArgb(0, 114, 153)},
			{46, Color.FromArgb(63, 127, 95)},
			{47, Color.FromArgb(127, 127, 255)},
			{48, Color.FromArgb(102, 102, 204)},
			{49, Color.FromArgb(63, 0, 255)},
			{50, Color.FromArgb(0, 0, 204)},
			{51, Color.FromArgb(0, 0, 153)},
			{52, Color.FromArgb(0, 0, 127)},
			{53, Color.FromArgb(255, 127, 255)},
			{54, Color.FromArgb(255, 0, 255)},
			{55, Color.FromArgb(204, 102, 204)},
			{56, Color.FromArgb(153, 0, 153)},
			{57, Color.FromArgb(127, 0, 95)},
			{58, Color.FromArgb(76, 0, 57)},
			{59, Color.FromArgb(255, 255, 255)},
			{60, Color.FromArgb(255, 255, 255)},
			{61, Color.FromArgb(255, 255, 255)},
			{62, Color.FromArgb(255, 255, 255)},
			{63, Color.FromArgb(255, 255, 255)},
			{64, Color.FromArgb(255, 255, 255)},
			{65, Color.FromArgb(0, 0, 0)}
		}
	End Sub
End Class
End Namespace
