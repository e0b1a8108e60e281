Imports System.Globalization
Imports System.IO
Imports UUBase.Common.Math

Namespace Common.Classes

    ''' <summary>
    ''' A drill rig's way of writing angles. Angles are kept in radians, turning clockwise from the
    ''' up (north) direction of the view: north 0, east π/2. Each of the four axes has the value
    ''' written at it, each quadrant the value written half way through it; within a quadrant the
    ''' written value changes by one degree per degree, towards the next axis. Every axis and
    ''' quadrant adds its prefix and postfix ("N 30 E").
    ''' </summary>
    <Serializable>
    Public Class AngularConverter
        Implements IAngleConverter, ICloneable

        ''' <summary>
        ''' Numbered as in plane geometry with north up and east right, so the quadrants run First,
        ''' Fourth, Third, Second going clockwise from north.
        ''' </summary>
        Public Enum QuadrantNumber
            ''' <summary>North to east.</summary>
            First = 1
            ''' <summary>West to north.</summary>
            Second = 2
            ''' <summary>South to west.</summary>
            Third = 3
            ''' <summary>East to south.</summary>
            Fourth = 4
        End Enum

        Private Const StreamVersion As Integer = 1

        Public Property Id As String = String.Empty

        ''' <summary>
        ''' The defaults write azimuths: each axis's value is its clockwise bearing from north, and
        ''' so is each quadrant's middle value, so 30° is written 30.
        ''' </summary>
        Public Property NorthAxisPrefix As String = String.Empty
        Public Property NorthAxisValue As Double
        Public Property NorthAxisPostfix As String = String.Empty
        Public Property Quadrant1Prefix As String = String.Empty
        Public Property Quadrant1Value As Double = 45
        Public Property Quadrant1Postfix As String = String.Empty
        Public Property EastAxisPrefix As String = String.Empty
        Public Property EastAxisValue As Double = 90
        Public Property EastAxisPostfix As String = String.Empty
        Public Property Quadrant4Prefix As String = String.Empty
        Public Property Quadrant4Value As Double = 135
        Public Property Quadrant4Postfix As String = String.Empty
        Public Property SouthAxisPrefix As String = String.Empty
        Public Property SouthAxisValue As Double = 180
        Public Property SouthAxisPostfix As String = String.Empty
        Public Property Quadrant3Prefix As String = String.Empty
        Public Property Quadrant3Value As Double = 225
        Public Property Quadrant3Postfix As String = String.Empty
        Public Property WestAxisPrefix As String = String.Empty
        Public Property WestAxisValue As Double = 270
        Public Property WestAxisPostfix As String = String.Empty
        Public Property Quadrant2Prefix As String = String.Empty
        Public Property Quadrant2Value As Double = 315
        Public Property Quadrant2Postfix As String = String.Empty

        Public Sub New()
        End Sub

        Public Sub New(id As String)
            Me.Id = id
        End Sub

        ''' <summary>Reads a convention written by Write.</summary>
        Public Sub New(inputStream As Stream)
            Read(inputStream)
        End Sub

        ''' <summary>Replaces this convention with the one written by Write in the stream.</summary>
        Public Sub Read(inputStream As Stream)
            ' The reader is not disposed, so the stream stays open and positioned just after the
            ' convention.
            Dim br As New BinaryReader(inputStream)
            Dim version = br.ReadInt32()
            If version < 1 OrElse version > StreamVersion Then Throw New InvalidDataException(String.Format("Angular convention version {0} cannot be read.", version))
            Id = br.ReadString()
            ' Fields are read in the clockwise order of Sectors, as Write writes them. Only this
            ' list's setters are used, because the values it captured are the ones being replaced.
            Dim parts = Sectors()
            For Each s In parts
                s.SetPrefix(br.ReadString())
                s.SetValue(br.ReadDouble())
                s.SetPostfix(br.ReadString())
            Next
        End Sub

        Public Sub Write(outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
            Dim bw As New BinaryWriter(outputStream)
            bw.Write(StreamVersion)
            ' Nothing is written as empty text, here and for every prefix and postfix, so a
            ' convention read back holds empty strings instead.
            bw.Write(If(Id, String.Empty))
            For Each s In Sectors()
                bw.Write(If(s.Prefix, String.Empty))
                bw.Write(s.Value)
                bw.Write(If(s.Postfix, String.Empty))
            Next
            ' The writer is flushed but not disposed, which leaves the stream open for whatever
            ' the caller writes next.
            bw.Flush()
        End Sub

        ''' <summary>One axis or quadrant: where it starts (degrees clockwise from north) and how wide it is.</summary>
        Private Class Sector
            Public StartDegrees As Double
            Public IsAxis As Boolean
            Public Prefix As String
            Public Value As Double
            Public Postfix As String
            ''' <summary>
            ''' The setters write straight into the converter's properties. The copied Prefix, Value
            ''' and Postfix do not change with them.
            ''' </summary>
            Public SetPrefix As Action(Of String)
            Public SetValue As Action(Of Double)
            Public SetPostfix As Action(Of String)
            ''' <summary>+1 or -1: how the written value changes clockwise through a quadrant.</summary>
            Public Slope As Double
        End Class

        ' North, quadrant 1, east, quadrant 4, south, quadrant 3, west, quadrant 2: clockwise order.
        Private Function Sectors() As List(Of Sector)
            Dim list As New List(Of Sector) From {
                New Sector With {.StartDegrees = 0, .IsAxis = True, .Prefix = NorthAxisPrefix, .Value = NorthAxisValue, .Postfix = NorthAxisPostfix, .SetPrefix = Sub(v) NorthAxisPrefix = v, .SetValue = Sub(v) NorthAxisValue = v, .SetPostfix = Sub(v) NorthAxisPostfix = v},
                New Sector With {.StartDegrees = 0, .Prefix = Quadrant1Prefix, .Value = Quadrant1Value, .Postfix = Quadrant1Postfix, .SetPrefix = Sub(v) Quadrant1Prefix = v, .SetValue = Sub(v) Quadrant1Value = v, .SetPostfix = Sub(v) Quadrant1Postfix = v},
                New Sector With {.StartDegrees = 90, .IsAxis = True, .Prefix = EastAxisPrefix, .Value = EastAxisValue, .Postfix = EastAxisPostfix, .SetPrefix = Sub(v) EastAxisPrefix = v, .SetValue = Sub(v) EastAxisValue = v, .SetPostfix = Sub(v) EastAxisPostfix = v},
                New Sector With {.StartDegrees = 90, .Prefix = Quadrant4Prefix, .Value = Quadrant4Value, .Postfix = Quadrant4Postfix, .SetPrefix = Sub(v) Quadrant4Prefix = v, .SetValue = Sub(v) Quadrant4Value = v, .SetPostfix = Sub(v) Quadrant4Postfix = v},
                New Sector With {.StartDegrees = 180, .IsAxis = True, .Prefix = SouthAxisPrefix, .Value = SouthAxisValue, .Postfix = SouthAxisPostfix, .SetPrefix = Sub(v) SouthAxisPrefix = v, .SetValue = Sub(v) SouthAxisValue = v, .SetPostfix = Sub(v) SouthAxisPostfix = v},
                New Sector With {.StartDegrees = 180, .Prefix = Quadrant3Prefix, .Value = Quadrant3Value, .Postfix = Quadrant3Postfix, .SetPrefix = Sub(v) Quadrant3Prefix = v, .SetValue = Sub(v) Quadrant3Value = v, .SetPostfix = Sub(v) Quadrant3Postfix = v},
                New Sector With {.StartDegrees = 270, .IsAxis = True, .Prefix = WestAxisPrefix, .Value = WestAxisValue, .Postfix = WestAxisPostfix, .SetPrefix = Sub(v) WestAxisPrefix = v, .SetValue = Sub(v) WestAxisValue = v, .SetPostfix = Sub(v) WestAxisPostfix = v},
                New Sector With {.StartDegrees = 270, .Prefix = Quadrant2Prefix, .Value = Quadrant2Value, .Postfix = Quadrant2Postfix, .SetPrefix = Sub(v) Quadrant2Prefix = v, .SetValue = Sub(v) Quadrant2Value = v, .SetPostfix = Sub(v) Quadrant2Postfix = v}}
            ' Each quadrant's slope comes from its two neighbouring axes; for i = 7 the axis after
            ' it is north (index 0), reached through Mod 8. With the defaults, north 0 minus west
            ' 270 gives -270, which wraps to 90, so quadrant 2 slopes +1.
            For i = 1 To 7 Step 2
                ' The change from the axis before to the axis after, taken the short way round.
                Dim change = list((i + 1) Mod 8).Value - list(i - 1).Value
                ' This wraps the change into -180 to 180. Math.Round sends ±0.5 to 0, so an exact
                ' half turn is kept: 180 gives +1 and -180 gives -1. For counter-clockwise (north
                ' 0, east 270), 270 becomes -90, so the slope is -1.
                change -= 360 * System.Math.Round(change / 360)
                list(i).Slope = If(change < 0, -1.0, 1.0)
            Next
            Return list
        End Function

        ''' <summary>
        ''' Measured in degrees. An angle this close to an axis is written with that axis's own
        ''' value.
        ''' </summary>
        Private Const AxisTolerance As Double = 0.000001

        ''' <summary>
        ''' VB's Mod keeps the sign of the dividend, so negative results are shifted up: -π/2 gives
        ''' -90 and then 270. The result lies from 0 up to just below 360.
        ''' </summary>
        Private Shared Function Degrees(angle As Double) As Double
            Dim d = angle * 180 / System.Math.PI
            d = d Mod 360
            If d < 0 Then d += 360
            Return d
        End Function

        ''' <summary>The quadrant an angle lies in (an axis counts with the quadrant that starts at it).</summary>
        Public Function whichQuadrant(angle As Double) As QuadrantNumber
            ' Works in fixed 90° steps, not by the written values: -π/2 (270°) falls in Second and
            ' π/2 (90°) in Fourth.
            Dim d = Degrees(angle)
            If d < 90 Then Return QuadrantNumber.First
            If d < 180 Then Return QuadrantNumber.Fourth
            If d < 270 Then Return QuadrantNumber.Third
            Return QuadrantNumber.Second
        End Function

        ''' <summary>
        ''' For dump conventions, an angle in the third or fourth quadrant (90° up to 270°) is
        ''' turned half round. 135° becomes 315°, and 225° becomes 405°, which Degrees later folds
        ''' to 45°; the sum is not wrapped here.
        ''' </summary>
        Private Function Fold(angle As Double, isDumpConvention As Boolean) As Double
            If isDumpConvention Then
                Dim q = whichQuadrant(angle)
                If q = QuadrantNumber.Third OrElse q = QuadrantNumber.Fourth Then angle += System.Math.PI
            End If
            Return angle
        End Function

        ''' <summary>The sector an angle falls in and the value written for it.</summary>
        Private Function Written(angle As Double) As Tuple(Of Sector, Double)
            Dim d = Degrees(angle)
            Dim list = Sectors()
            ' Axes are tried first, so an angle on an axis always gets the axis value. The second
            ' test catches angles just under 360° as north.
            For Each s In list.Where(Function(x) x.IsAxis)
                Dim diff = System.Math.Abs(d - s.StartDegrees)
                If diff < AxisTolerance OrElse System.Math.Abs(diff - 360) < AxisTolerance Then Return Tuple.Create(s, s.Value)
            Next
            ' Floor(d/90) gives 0 to 3, Mod 4 keeps a d of exactly 360 in quadrant 1, and *2+1
            ' turns the result into that quadrant's odd index.
            Dim quadrant = list((CInt(System.Math.Floor(d / 90)) Mod 4) * 2 + 1)
            ' A quadrant's value holds at its middle, 45° in, and moves by Slope per degree from
            ' there. Bearing at 120°: quadrant 4 has value 45 and slope -1, giving 45 - (120 - 90
            ' - 45) = 60, which is written S 60 E.
            Return Tuple.Create(quadrant, quadrant.Value + quadrant.Slope * (d - quadrant.StartDegrees - 45))
        End Function

        Public Function Format(angle As Double, isDumpConvention As Boolean, rounding As Rounding, showDegreeSymbol As Boolean) As String Implements IAngleConverter.Format
            If Double.IsNaN(angle) OrElse Double.IsInfinity(angle) Then Return String.Empty
            Dim w = Written(Fold(angle, isDumpConvention))
            ' Without a Rounding, the value is rounded to two decimals and trailing zeros are
            ' dropped, in the current culture: 30.456 gives 30.46 and 30.5 stays 30.5.
            Dim number = If(rounding Is Nothing, System.Math.Round(w.Item2, 2).ToString("0.##", CultureInfo.CurrentCulture), rounding.RoundToString(w.Item2))
            Return Compose(w.Item1, number, showDegreeSymbol)
        End Function

        Public Function ConvertRotationRadianToRotationFormat(angle As Double, isDumpConvention As Boolean, rounding As Rounding, showDegreeSymbol As Boolean) As String
            Return Format(angle, isDumpConvention, rounding, showDegreeSymbol)
        End Function

        ''' <summary>A dump angle (radians from vertical, forward positive) as this converter's angle, 0 to 2π.</summary>
        Public Function ConvertDumpRadiansToRotationRadians(dump As Double) As Double
            ' Mod keeps the dividend's sign, so a negative dump angle is shifted up: -π/2 gives
            ' 3π/2.
            Dim a = dump Mod (2 * System.Math.PI)
            If a < 0 Then a += 2 * System.Math.PI
            Return a
        End Function

        ''' <summary>This converter's angle (0 to 2π) as a dump angle, -π to π: the inverse of ConvertDumpRadiansToRotationRadians.</summary>
        Public Function ConvertRotationRadianToDumpRadian(rotation As Double) As Double
            Dim a = ConvertDumpRadiansToRotationRadians(rotation)
            ' Angles above π come back negative: 3π/2 gives -π/2, while π itself stays π.
            Return If(a > System.Math.PI, a - 2 * System.Math.PI, a)
        End Function

        ''' <summary>Azimuths: degrees clockwise from north, north 0 and east 90, without prefixes or postfixes.</summary>
        Public Shared Function GetAzimuthConverter() As AngularConverter
            ' Its sector values are the defaults, the same as those of the first default rotation
            ' convention; only the Id tells the two apart.
            Return New AngularConverter("Azimuth")
        End Function

        ''' <summary>As Format, with at most digits decimals; without showTrailingZeros "30.50" is written "30.5".</summary>
        Public Function FormatDecimal(angle As Double, isDumpConvention As Boolean, digits As Integer, showTrailingZeros As Boolean) As String Implements IAngleConverter.FormatDecimal
            If Double.IsNaN(angle) OrElse Double.IsInfinity(angle) Then Return String.Empty
            Dim w = Written(Fold(angle, isDumpConvention))
            ' No degree symbol is ever added here, unlike Format.
            Return Compose(w.Item1, Extensions.DoubleExtensions.FormatDecimal(w.Item2, digits, showTrailingZeros), False)
        End Function

        Private Shared Function Compose(s As Sector, number As String, degreeSymbol As Boolean) As String
            ' Prefix and postfix are each joined with one space and left out when empty, so
            ' bearing quadrant 1 with 30 gives N 30° E when the symbol is asked for.
            Dim text = number & If(degreeSymbol, "°", String.Empty)
            If Not String.IsNullOrEmpty(s.Prefix) Then text = s.Prefix & " " & text
            If Not String.IsNullOrEmpty(s.Postfix) Then text = text & " " & s.Postfix
            Return text
        End Function

        ''' <summary>The angle (radians) that a written angle stands for; NaN when it fits no axis or quadrant.</summary>
        Public Function Parse(text As String, isDumpConvention As Boolean) As Double Implements IAngleConverter.Parse
            If String.IsNullOrWhiteSpace(text) Then Return Double.NaN
            ' The degree sign becomes a space, so 30°E and 30° E are read the same way.
            Dim t = text.Replace("°", " ").Trim()
            Dim matches As New List(Of Double)
            ' Every sector is tried in clockwise order and the first match wins, so a value on the
            ' edge of two sectors takes the earlier sector.
            For Each s In Sectors()
                Dim body = t
                If Not String.IsNullOrEmpty(s.Prefix) Then
                    ' Prefixes and postfixes are matched ignoring case. A sector without them gets
                    ' the whole text, which then fails to parse if it holds letters.
                    If Not body.StartsWith(s.Prefix, StringComparison.OrdinalIgnoreCase) Then Continue For
                    body = body.Substring(s.Prefix.Length)
                End If
                If Not String.IsNullOrEmpty(s.Postfix) Then
                    If Not body.TrimEnd().EndsWith(s.Postfix, StringComparison.OrdinalIgnoreCase) Then Continue For
                    body = body.TrimEnd().Substring(0, body.TrimEnd().Length - s.Postfix.Length)
                End If
                Dim v As Double
                ' Numbers are read in the current culture, as Format writes them. A body that is
                ' not a plain number skips the sector.
                If Not Double.TryParse(body.Trim(), NumberStyles.Float, CultureInfo.CurrentCulture, v) Then Continue For
                If s.IsAxis Then
                    If System.Math.Abs(v - s.Value) < 0.0000001 Then matches.Add(s.StartDegrees)
                Else
                    ' A quadrant inverts the Written formula and keeps the offset only when it
                    ' lies within its own 0 to 90 degrees. Default convention, text 30: quadrant 1
                    ' gives (30 - 45)/1 + 45 = 30, so 30°, while quadrant 4 gives -60 and is
                    ' skipped.
                    Dim offset = (v - s.Value) / s.Slope + 45
                    If offset >= -0.0000001 AndAlso offset <= 90.0000001 Then matches.Add(s.StartDegrees + offset)
                End If
            Next
            If matches.Count = 0 Then Return Double.NaN
            Dim angle = matches(0) * System.Math.PI / 180
            ' For dump conventions the angle is folded as Format folds it and then wrapped below
            ' 2π: 200° becomes 380°, then 20°.
            Return Fold(angle, isDumpConvention) Mod (2 * System.Math.PI)
        End Function

        ''' <summary>
        ''' Every property is a String or a Double, so the shallow copy shares nothing that can be
        ''' changed in place.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Return MemberwiseClone()
        End Function

        Public Overrides Function Equals(obj As Object) As Boolean
            Dim o = TryCast(obj, AngularConverter)
            ' Ids must match, then the prefix, value and postfix of all eight sectors. VB's string
            ' <> treats Nothing and empty text as equal.
            If o Is Nothing OrElse o.Id <> Id Then Return False
            Dim a = Sectors(), b = o.Sectors()
            For i = 0 To a.Count - 1
                If a(i).Prefix <> b(i).Prefix OrElse a(i).Value <> b(i).Value OrElse a(i).Postfix <> b(i).Postfix Then Return False
            Next
            Return True
        End Function

        Public Overrides Function GetHashCode() As Integer
            ' Equal converters always share an Id. Hashing If(Id, "") makes Nothing hash like
            ' empty text, just as Equals treats them alike.
            Return If(Id, String.Empty).GetHashCode()
        End Function

        Public Overrides Function ToString() As String
            Return Id
        End Function

        ''' <summary>
        ''' axes holds north, east, south and west, and quadrants holds quadrants 1, 4, 3 and 2,
        ''' both in clockwise order. Prefixes and postfixes, when given, need eight entries in
        ''' Sectors order. One Sectors list is enough because its setters write into c.
        ''' </summary>
        Private Shared Function Make(id As String, axes As Double(), quadrants As Double(), Optional prefixes As String() = Nothing, Optional postfixes As String() = Nothing) As AngularConverter
            Dim c As New AngularConverter(id)
            Dim list = c.Sectors()
            For i = 0 To 7
                list(i).SetValue(If(i Mod 2 = 0, axes(i \ 2), quadrants(i \ 2)))
                If prefixes IsNot Nothing Then list(i).SetPrefix(prefixes(i))
                If postfixes IsNot Nothing Then list(i).SetPostfix(postfixes(i))
            Next
            Return c
        End Function

        ''' <summary>The rotation conventions a new installation starts with.</summary>
        Public Shared Function GetDefaultRotationConventions() As List(Of AngularConverter)
            ' In Left and right of up, west is 90 again, so the west-to-north quadrant slopes -1
            ' and 300° is written L 60.
            Return New List(Of AngularConverter) From {
                Make("Clockwise from up, 0 to 360", {0, 90, 180, 270}, {45, 135, 225, 315}),
                Make("Counter-clockwise from up, 0 to 360", {0, 270, 180, 90}, {315, 225, 135, 45}),
                Make("Left and right of up", {0, 90, 180, 90}, {45, 135, 135, 45}, {"", "R", "R", "R", "", "L", "L", "L"}),
                Make("Bearing", {0, 90, 0, 90}, {45, 45, 45, 45}, {"N", "N", "", "S", "S", "S", "", "N"}, {"", "E", "E", "E", "", "W", "W", "W"}),
                Make("Signed from up, -180 to 180", {0, 90, 180, -90}, {45, 135, -135, -45})}
        End Function

        ''' <summary>The dump conventions a new installation starts with.</summary>
        Public Shared Function GetDefaultDumpConventions() As List(Of AngularConverter)
            ' In Dump from horizontal, north is 90 and east 0, so quadrant 1 slopes -1 and 30° is
            ' written F 60.
            Return New List(Of AngularConverter) From {
                Make("Dump from vertical, forward positive", {0, 90, 180, -90}, {45, 135, -135, -45}),
                Make("Dump from horizontal", {90, 0, 90, 0}, {45, 45, 45, 45}, {"", "F", "", "B", "", "B", "", "F"})}
        End Function

    End Class

End Namespace
