' Declares the choices for grid display and hole markers, and gives each member a localizable
' description key.
Imports System.ComponentModel
Imports UUBase.Common.Core.Types

Public Module SettingsEnumerations

    Public Enum GridType
        <LocalizableDescription("str_None1")> None
        <LocalizableDescription("str_Elevation")> Elevation
        <LocalizableDescription("str_Grid")> Grid
    End Enum

    ''' <summary>
    ''' This converter lets property editors show each member by its localized description.
    ''' </summary>
    <TypeConverter(GetType(UUBase.LocalizableEnumDescriptionTypeConverter))>
    Public Enum HoleMarkerType As Short
        <LocalizableDescription("str_Circles")> Circles
        <LocalizableDescription("str_Explosive_Icons")> ExplosiveIcons
    End Enum

End Module
