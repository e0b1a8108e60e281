Imports System.Text
Imports UUBase.Common.Core

Public Class ChargeTooltipOverlay
	Inherits TooltipOverlay
#Region "Fields"
	Private mHotCharge As Charge
#End Region

#Region "Constructor"
	Public Sub New(ByVal control As Control)
		MyBase.New(control)
	End Sub
#End Region

#Region "Properties"
	''' <summary>
	''' Setting the same charge again does nothing. HotObject is kept in step so the base overlay
	''' tracks the same object.
	''' </summary>
	Public WriteOnly Property HotCharge As Charge
		Set(ByVal value As Charge)
			If Me.mHotCharge Is value Then Return
			Me.mHotCharge = value
			Me.HotObject = value
		End Set
	End Property
#End Region

#Region "Methods"
	Protected Overrides Function GetTooltip() As System.Tuple(Of String, String)
		' With no hot charge, the base tooltip is used.
		If Me.mHotCharge Is Nothing Then
			Return MyBase.GetTooltip()
		Else
			Dim sb As StringBuilder = New StringBuilder()
			' The first line holds the primer count and label. The explosive ID follows on the
			' next line.
			sb.AppendFormat("{0} {1}{2}", Me.mHotCharge.primerCount, My.Resources.UI_Strings.str_primer4, Environment.NewLine)
			sb.Append(Me.mHotCharge.Explosive.ID)
			Dim id As String = Me.mHotCharge.GetId(False)
			' The first item is the charge id from GetId(False), the second the body text.
			Return New System.Tuple(Of String, String)(id, sb.ToString)
		End If
	End Function
#End Region
End Class
