Imports System.Xml.Linq
Imports UUBase.SVG

Namespace Serialization

    ''' <summary>The saved form of an SVGStamp: its document as XML text.</summary>
    Public Class SVGStampDP

        Public Property XmlData As String

        ''' <summary>Nothing gives Nothing.</summary>
        Public Shared Function GetDataPackage(stamp As SVGStamp) As SVGStampDP
            If stamp Is Nothing Then Return Nothing
            Return New SVGStampDP With {.XmlData = stamp.XMLString}
        End Function

        ''' <summary>Nothing (or a package without XML) gives Nothing.</summary>
        Public Shared Function LoadFromDataPackage(dp As SVGStampDP) As SVGStamp
            If dp Is Nothing OrElse String.IsNullOrEmpty(dp.XmlData) Then Return Nothing
            Return New SVGStamp(XDocument.Parse(dp.XmlData))
        End Function

    End Class

End Namespace
