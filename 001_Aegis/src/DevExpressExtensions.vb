Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Utils
Imports UUBase.SVG
Imports UUBase.Serialization
Imports DevExpress.Utils.Svg
Public Module DevExpressExtensions

    ''' <summary>
    ''' Returns a DevExpress SvgImage of the stamp recoloured with fillColor.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Function FromSvgStamp(ByVal stamp As SVGStamp, ByVal fillColor As Color) As SvgImage
        'get a new copy of the SVG stamp so we don't destroy the existing one
        Dim newStamp As SVGStamp = SVGStampDP.LoadFromDataPackage(SVGStampDP.GetDataPackage(stamp))
        SVGModule.SetColor(newStamp.FullSVGDoc, fillColor)
        Dim newStream = New IO.MemoryStream()
        newStamp.FullSVGDoc.Write(newStream, True)
        ' Writing leaves the stream at its end. Rewinding lets FromStream read the whole document.
        newStream.Seek(0, IO.SeekOrigin.Begin)
        Return SvgImage.FromStream(newStream)
    End Function

End Module
