' Two read-only grid cell editors that show a centered status icon instead of the cell's raw
' value. The first maps a value that converts to Boolean onto the pass or fail icon; the second
' parses the value as a pass, warn or fail enumeration member and picks one of three icons. Both
' first let the base editor bind the cell, then set the image from EditorCell.Value.
Imports System.ComponentModel
Imports DevComponents.DotNetBar.SuperGrid

<LicenseProvider(GetType(MyLicenseProvider))>
Public Class EditControlPassFail
	Inherits GridImageEditControl

	Shared Sub New()
		LicenseManager.Validate(GetType(EditControlPassFail))
	End Sub

	Public Sub New()

	End Sub

	Public Overrides Sub InitializeContext(ByVal cell As GridCell, ByVal style As Style.CellVisualStyle)
		MyBase.InitializeContext(cell, style)

		' CBool turns Nothing into False, which shows the fail icon, and throws on values it
		' cannot convert. A database null shows no image.
		If IsDBNull(EditorCell.Value) Then
			Image = Nothing
		ElseIf CBool(EditorCell.Value) Then
			Image = My.Resources.pass_16x16
		Else
			Image = My.Resources.fail_16x16
		End If

		' Every branch above ends centered, including the empty image for a database null.
		ImageSizeMode = ImageSizeMode.Centered
	End Sub

End Class

<LicenseProvider(GetType(MyLicenseProvider))>
Public Class EditControlPassFailWarning
	Inherits GridImageEditControl

	Shared Sub New()
		LicenseManager.Validate(GetType(EditControlPassFailWarning))
	End Sub

	Public Sub New()

	End Sub

	Public Overrides Sub InitializeContext(ByVal cell As GridCell, ByVal style As Style.CellVisualStyle)
		MyBase.InitializeContext(cell, style)

		' Nothing, a database null and any value whose text is empty all show no image and skip
		' parsing.
		If EditorCell.Value Is Nothing OrElse IsDBNull(EditorCell.Value) OrElse String.IsNullOrEmpty(EditorCell.Value.ToString()) Then
			Image = Nothing
			ImageSizeMode = ImageSizeMode.Centered
			Return
		End If

		' Blows up if value is not an enumeration item
		Dim selectedValue As AwesomeGridEnumerations.PassFailWarnEnum = CType([Enum].Parse(GetType(AwesomeGridEnumerations.PassFailWarnEnum), EditorCell.Value), AwesomeGridEnumerations.PassFailWarnEnum)

		' Enum.Parse also accepts numeric text such as "7", which gives a value that is not a
		' named member; that falls to Case Else and shows no image.
		Select Case selectedValue
			Case AwesomeGridEnumerations.PassFailWarnEnum.Pass
				Image = My.Resources.pass_16x16
			Case AwesomeGridEnumerations.PassFailWarnEnum.Warn
				Image = My.Resources.warning_16x16
			Case AwesomeGridEnumerations.PassFailWarnEnum.Fail
				Image = My.Resources.fail_16x16
			Case Else
				Image = Nothing
		End Select

		ImageSizeMode = ImageSizeMode.Centered
	End Sub

End Class
