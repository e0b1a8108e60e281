' SuperGrid column that carries an angle converter, set at construction and only read afterwards,
' and an angle flag that starts False and changes only through SetAngleEnabled.
Imports DevComponents.DotNetBar.SuperGrid

Namespace Stroma.Grid.Controls
Friend Class AngleGridColumn
   Inherits GridColumn


Private mangleAngles As Boolean

Public Sub New(ByVal caption As String, ByVal angleConverter As UUBase.Common.Math.IAngleConverter)
   MyBase.New(caption)
   m_AngleDataConverter = angleConverter
End Sub

Public Function GetAngleConverter() As UUBase.Common.Math.IAngleConverter
  Return m_AngleDataConverter
End Function
''' <summary>
''' Holds whatever the constructor received, including Nothing.
''' </summary>
Private m_AngleDataConverter As UUBase.Common.Math.IAngleConverter

Public Function IsAngleEnabled() As Boolean
  Return mangleAngles
End Function

Public Sub SetAngleEnabled(ByVal value As Boolean)
  mangleAngles = value
End Sub
End Class
End Namespace
