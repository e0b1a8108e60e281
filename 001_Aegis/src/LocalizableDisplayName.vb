''' -----------------------------------------------------------------------------
''' Class	 : LocalizableDisplayName
''' 
''' -----------------------------------------------------------------------------
''' <summary>
''' The UI Specific Localizable Display Name Attribute
''' </summary>
''' -----------------------------------------------------------------------------
Public Class LocalizableDisplayName
	Inherits UUBase.LocalizableDisplayName
	Public Sub New(resource As String)
		MyBase.New(resource)
	End Sub
	''' <summary>
	''' Points the base type at UI_Strings, the same table the description and category attributes
	''' use.
	''' </summary>
	Protected Overrides ReadOnly Property ResourceManager As Global.System.Resources.ResourceManager
		Get
			Return My.Resources.UI_Strings.ResourceManager
		End Get
	End Property
End Class
