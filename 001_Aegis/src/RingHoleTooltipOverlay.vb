Imports System.Text
Imports UUBase.Common
Imports UUBase.Common.Core

Public Class RingHoleTooltipOverlay
	Inherits TooltipOverlay
#Region "Fields"
	Private mHotHole As Hole
#End Region


#Region "Constructor"
	Public Sub New(ByVal control As Control)
		MyBase.New(control)
	End Sub
#End Region

#Region "Properties"
	Public WriteOnly Property HotHole As Hole
		Set(ByVal value As Hole)
			' Reassigning the same hole is ignored. HotObject follows the hole.
			If mHotHole Is value Then Return
			mHotHole = value
			Me.HotObject = value
		End Set
	End Property
#End Region

#Region "Methods"
	Protected Overrides Function GetTooltip() As System.Tuple(Of String, String)
		Dim tooltip As Tuple(Of String, String)
		If Me.mHotHole Is Nothing Then
			tooltip = MyBase.GetTooltip()
		Else
			Dim sb As StringBuilder = New StringBuilder
			sb.AppendFormat("{0} {1}", Me.mHotHole.Charges.Count, My.Resources.UI_Strings.str_charge5)
			' Each explosive key from the mass grouping is listed once, on its own line, after the
			' charge count.
			For Each expl As Explosive In Me.mHotHole.Charges.CalculateMassByExplosive.Keys
				sb.AppendFormat("{0}{1}", Environment.NewLine, expl.ID)
			Next
			' The first item is the hole Id, the second the body text.
			tooltip = New Tuple(Of String, String)(Me.mHotHole.Id, sb.ToString)
		End If
		Return tooltip

	End Function
#End Region
End Class
