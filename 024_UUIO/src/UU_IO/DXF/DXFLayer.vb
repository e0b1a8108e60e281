Namespace UU_IO.DXF
Public Class DXFLayer : Inherits DXFObject

#Region "Constants"
    ''' <summary>
    ''' Group code 62 is the standard DXF group code for a color number, read here as the layer's
    ''' color.
    ''' </summary>
    Public Const COLOR_CODE As Integer = 62
#End Region

    Public Sub New(ByVal reader As DXFTokenReader)
        MyBase.New(reader)
        Dim color As String = ValueOf(COLOR_CODE)
        ' If the layer has no group 62 value, ColorIndex stays at the Integer default of 0.
        If color IsNot Nothing Then Me.ColorIndex = StringToInteger(color)
    End Sub

#Region "Properties"
    Public Property ColorIndex() As Integer
#End Region

#Region "Shared Members"

    ''' <summary>
    ''' A null token gives False. The value must be exactly LAYER.
    ''' </summary>
    Public Shared Function IsLayerStart(ByVal token As DXFTokenReader.DXFCurrentToken) As Boolean
        Return IsGroupCodeAndValue(GROUP_CODE.KEY_WORD, LAYER_START_NAME, token)
    End Function

#End Region

End Class
End Namespace
