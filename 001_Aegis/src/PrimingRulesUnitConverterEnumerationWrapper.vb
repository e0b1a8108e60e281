''' <summary>
''' Item for a unit combo box. It pairs a unit enum value with a converter and shows the converter's
''' name for that value's integer form, or an empty string when no value is set.
''' </summary>
Public Class PrimingRulesUnitConverterEnumerationWrapper


    Public Property DataMember As [Enum]
    Public Const PI_DATA_MEMBER As String = NameOf(DataMember)

    Public Property UnitConverter As UUBase.Common.Math.Units.UnitConverter

    Public ReadOnly Property DisplayMember As String
        Get
            If DataMember Is Nothing Then
                Return String.Empty
            Else
                Return UnitConverter.getName(CInt(System.Enum.Parse(DataMember.GetType, DataMember.ToString())))
            End If
        End Get
    End Property
    Public Const PI_DISPLAY_MEMBER As String = NameOf(DisplayMember)

End Class
