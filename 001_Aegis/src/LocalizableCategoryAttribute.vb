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
End Class
