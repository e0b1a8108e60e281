Imports System.ComponentModel
Imports System.Resources
Imports UUBase

Namespace UUBase.Common

    ''' <summary>
    ''' Checks how enum members are shown and read back through LocalizableDescriptionAttribute.
    ''' </summary>
    Public Class LocalizationTests

        ''' <summary>
        ''' Resource stub that knows only "str_Toe"; any other name yields Nothing.
        ''' </summary>
        Private Class Strings
            Inherits ResourceManager

            Public Overrides Function GetString(name As String) As String
                Return If(name = "str_Toe", "Toe end", Nothing)
            End Function
        End Class

        ''' <summary>
        ''' Description attribute that resolves its key through the Strings stub.
        ''' </summary>
        Private Class Described
            Inherits LocalizableDescriptionAttribute

            Public Sub New(resource As String)
                MyBase.New(resource)
            End Sub

            Protected Overrides ReadOnly Property ResourceManager As ResourceManager
                Get
                    Return New Strings()
                End Get
            End Property
        End Class

        ''' <summary>
        ''' Covers the three lookup cases: Toe's key resolves, Collar's key is unknown to the stub,
        ''' and Middle has no attribute.
        ''' </summary>
        <TypeConverter(GetType(LocalizableEnumDescriptionTypeConverter))>
        Private Enum Position
            <Described("str_Toe")> Toe
            <Described("str_Collar")> Collar
            Middle
        End Enum

        <Fact>
        Public Sub EnumValuesAreShownAndReadBackByTheirLocalizedDescriptions()
            Assert.Equal("Toe end", LocalizableDescriptionAttribute.GetEnumDescription(Position.Toe, 0))
            Assert.Equal("str_Collar", LocalizableDescriptionAttribute.GetEnumDescription(Position.Collar, 0))
            Assert.Equal("Middle", LocalizableDescriptionAttribute.GetEnumDescription(Position.Middle, 0))
            Assert.Equal({"Toe end", "str_Collar", "Middle"}, LocalizableDescriptionAttribute.GetEnumerationList(GetType(Position)))
            Assert.Equal(Position.Toe, LocalizableDescriptionAttribute.GetEnumeration("Toe end", GetType(Position)))
            Assert.Null(LocalizableDescriptionAttribute.GetEnumeration("Heel", GetType(Position)))

            ' The type converter shows the localized text, yet ConvertFromString also accepts the
            ' member name "Collar".
            Dim converter = TypeDescriptor.GetConverter(GetType(Position))
            Assert.Equal("Toe end", converter.ConvertToString(Position.Toe))
            Assert.Equal(Position.Collar, converter.ConvertFromString("Collar"))
        End Sub

    End Class

End Namespace
