' Supplies a description attribute whose constructor hands its resource key unchanged to the base
' type, and whose ResourceManager override points that base type at the UI_Strings resources.
Imports System.ComponentModel

''' -----------------------------------------------------------------------------
''' Class	 : LocalizableDescriptionAttribute
''' 
''' -----------------------------------------------------------------------------
''' <summary>
''' The UI specific Localizable Description attribute
''' </summary>
''' -----------------------------------------------------------------------------
Public Class LocalizableDescriptionAttribute
	Inherits UUBase.LocalizableDescriptionAttribute
	Public Sub New(resource As String)
		MyBase.New(resource)
	End Sub
	''' <summary>
	''' Returning a different manager here changes which resource table the key is resolved against.
	''' </summary>
	Protected Overrides ReadOnly Property ResourceManager As Global.System.Resources.ResourceManager
		Get
			Return My.Resources.UI_Strings.ResourceManager
		End Get
	End Property
End Class
