Imports System.ComponentModel

''' -----------------------------------------------------------------------------
''' Class	 : LocalizableCategoryAttribute
''' 
''' -----------------------------------------------------------------------------
''' <summary>
''' The UI specific Localizable Category attribute
''' </summary>
''' -----------------------------------------------------------------------------
Public Class LocalizableCategoryAttribute
	Inherits UUBase.LocalizableCategoryAttribute
	Public Sub New(resource As String)
		MyBase.New(resource)
	End Sub
	''' <summary>
	''' Resource keys given to this attribute are looked up in UI_Strings, like the description
	''' attribute's.
	''' </summary>
	Protected Overrides ReadOnly Property ResourceManager As Global.System.Resources.ResourceManager
		Get
			Return My.Resources.UI_Strings.ResourceManager
		End Get
	End Property
End Class
