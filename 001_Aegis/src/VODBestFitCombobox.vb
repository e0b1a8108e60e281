''' <summary>
''' Best-fit variant of VODComboBox that passes every VOD parameter set through adjustVODParameters
''' before the base class stores, searches or selects it, so base comparisons see only the curve
''' values.
''' </summary>
Public Class VODBestFitCombobox
    Inherits VODComboBox

    Public Overrides Sub SetCustomItem(vodparameters As UUBase.Common.Core.VODParameters)
        MyBase.SetCustomItem(adjustVODParameters(vodparameters))
    End Sub

    Public Overrides Function ContainsVODParameters(vodparameters As UUBase.Common.Core.VODParameters) As Boolean
        Return MyBase.ContainsVODParameters(adjustVODParameters(vodparameters))
    End Function

    Public Overrides Function SelectVODItem(vodparameters As UUBase.Common.Core.VODParameters) As Boolean
        Return MyBase.SelectVODItem(adjustVODParameters(vodparameters))
    End Function

    Public Overrides Sub SelectVODItemOrSetCustom(vodparameters As UUBase.Common.Core.VODParameters)
        MyBase.SelectVODItemOrSetCustom(adjustVODParameters(vodparameters))
    End Sub

#Region "internal functions"
    ''' <summary>
    ''' makes a copy and sets ZValue to 0, 
    ''' because "BestFit" doesn't have ZValue's and comparaison is done with all values set.
    ''' </summary>
    Private Function adjustVODParameters(source As UUBase.Common.Core.VODParameters) As UUBase.Common.Core.VODParameters
        ' The base never receives the caller's instance. A new VODParameters gets only the curve
        ' values copied in, its other fields keep their new-object defaults, and Nothing passes
        ' through as Nothing.
        Dim result As UUBase.Common.Core.VODParameters
        If source IsNot Nothing Then
            result = New UUBase.Common.Core.VODParameters
            result.CopyCurveValues(source)
        Else
            result = Nothing
        End If
        Return result
    End Function
#End Region
End Class
