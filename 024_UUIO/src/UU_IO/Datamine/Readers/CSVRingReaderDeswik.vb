Imports System.Text.RegularExpressions
Imports calmeZo.Utilities
Imports calmeZo.Utilities.Strings
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units
Imports UUBase.Extensions


Namespace UU_IO.Datamine.Readers
Partial Public Class CSVRingReaderDeswik
  Implements IDatamineRingFormat

#Region "constants"

  ''' <summary>
  ''' The end of a hole that a point or column belongs to.
  ''' </summary>
  Private Enum Aspect As Integer
    Collar = 0
    Toe = 1
  End Enum

  Public Const RINGID As String = "RingID"
  Public Const HOLEID As String = "HoleID"
  Public Const DUMP As String = "Dump"
  Public Const COLLAR_XYZ As String = "CollarXYZ"

  Public ReadOnly COLLAR_COL() As String

  Public Const TOE_XYZ As String = "ToeXYZ"
  Public ReadOnly TOE_COL() As String

  Public Const PIVOTHEIGHT As String = "PivotHeight"
  Public Const DIAMETER As String = "Diameter"
  Public Const COMMENTS As String = "Comments"
  Public Const BT As String = "BT"

  Public Const RIG As String = "Rig"


  Public Const EXPLOSIVE_NAME As String = "Explosive Name"
  Public Const CHARGE_COLLAR As String = "Charge Collar" 'm from collar
  Public Const CHARGE_TOE As String = "Charge Toe" 'm from collar

  Private ReadOnly mandatoryColumns() As String = New String() {HOLEID, RINGID} 'mandatory columns
  Private ReadOnly optionalColumns() As String = New String() {PIVOTHEIGHT, DIAMETER, COMMENTS, BT, RIG, EXPLOSIVE_NAME, CHARGE_COLLAR, CHARGE_TOE}

#End Region
  Private ReadOnly headerComparer As IEqualityComparer(Of String)

  Private ReadOnly lengthConverter As UnitConverter

  Private hasColumn As Dictionary(Of String, Boolean)

  Private hasXYZColumn As Boolean()

  Private ReadOnly rowIndexColumn As String

  Private Shared _log As Serilog.ILogger

  Private _errors As List(Of Tuple(Of Integer, String))

  Private Const Tolerance As Double = 0.00001

  Private Shared ReadOnly Property Log As Serilog.ILogger
    Get
      If _log Is Nothing Then _log = calmeZo.Utilities.Logging.LogManager.GetLogger(Of CSVRingReaderDeswik)()
      Return _log
    End Get
  End Property

  Private Sub AddError(r As DataRow, m As String)
    ' Rows must carry an integer in rowIndexColumn, so each error points back to its source row.
    Errors.Add(New Tuple(Of Integer, String)(r.Field(Of Integer)(rowIndexColumn), m))
  End Sub


  Private Function GetRadius(r As DataRow, dt As DataTable) As Double?
    'DIAMETER
    If Not hasColumn(DIAMETER) Then Return Nothing
    Dim strDiameter As String = r.Field(Of String)(DIAMETER)
    Dim value As Double = calmeZo.Utilities.Strings.StringExtensions.ExtractDouble(strDiameter)
    ' No radius is returned here, so the hole keeps its existing radius.
    If Double.IsNaN(value) Then 'treat NaN as an empty string
      AddError(r, My.Resources.StringResources.str_empty_Diameter)
      Return Nothing
    End If


    ' get units
    Dim units As String = Regex.Replace(strDiameter, "[^A-Za-z]", String.Empty)
    units = units.Trim().ToLower()
    Select Case units
      Case "cm"
        ' convert to metres
        value = Length.Convert(value, Length.Unit.cm, Length.Unit.m)

      Case "m"
        ' already in metres

      Case "mm"
        value = Length.Convert(value, Length.Unit.mm, Length.Unit.m)

      Case Else
        ' Anything not cm, m or mm is read as inches, including a bare number: "4.5" gives 0.1143
        ' m, so the radius is 0.05715 m.
        value = Length.Convert(value, Length.Unit.inch, Length.Unit.m)

    End Select

    ' radius is half the diameter
    Return value / 2
  End Function

  Private Function ParseLength(strLength As String) As Double


    Select Case True
      Case lengthConverter Is Nothing ' no length unit provided, assume input strings is already in meters
        Return calmeZo.Utilities.Strings.StringExtensions.ExtractDouble(strLength)
      Case Else ' input unit is not meters. Convert to meters
        Return lengthConverter.ConvertToBase(calmeZo.Utilities.Strings.StringExtensions.ExtractDouble(strLength))
    End Select

  End Function

  Private Function GetHolePoint(c As Aspect, r As DataRow, j As Integer) As DatamineHole.HolePoint
    Dim lstXYZ() As String

    If hasXYZColumn(c) Then
      Dim strHeader As String
      strHeader = If(c = Aspect.Collar, COLLAR_XYZ, TOE_XYZ)
      ' Expects "x:y:z". Parts after the third are ignored.
      lstXYZ = If(r.Field(Of String)(strHeader), String.Empty).Split(":"c)
    Else
      Dim lstMandatory() As String
      lstMandatory = If(c = Aspect.Collar, COLLAR_COL, TOE_COL)
      lstXYZ = New [String]() {r.Field(Of String)(lstMandatory(0)), r.Field(Of String)(lstMandatory(1)), r.Field(Of String)(lstMandatory(2))}
    End If
    Return ToHolePoint(lstXYZ, j)

  End Function


  Private Function ToHolePoint(lstXYZ() As String, j As Integer) As DatamineHole.HolePoint
    If lstXYZ.Length < 3 Then Return Nothing
    Dim x As Double = ParseLength(lstXYZ(0))
    Dim y As Double = ParseLength(lstXYZ(1))
    Dim z As Double = ParseLength(lstXYZ(2))


    ' all three coordinates must be present
    Return If(Double.IsNaN(x) OrElse Double.IsNaN(y) OrElse Double.IsNaN(z), Nothing, New DatamineHole.HolePoint(x, y, z, j))

  End Function


  Private Function GetPivot(r As DataRow, dt As DataTable, collar As Point3, toe As Point3, j As Integer) As DatamineHole.HolePoint
    ' ****************************************
    ' ******** calculate pivot point
    ' ****************************************

    'PivotHeight from collar to pivot
    Dim pivotHeight As Double = If(hasColumn(PIVOTHEIGHT), ParseLength(r.Field(Of String)(CSVRingReaderDeswik.PIVOTHEIGHT)), 0)
    If Double.IsNaN(pivotHeight) Then
      AddError(r, My.Resources.StringResources.str_empty_Pivot_Height)
      ' With no height, the pivot falls on the collar.
      pivotHeight = 0
    End If
    Dim unitVector As Vector3 = (toe - collar).norm()
    ' The pivot sits on the hole line behind the collar, away from the toe. For example, collar
    ' (0,0,0), toe (0,0,-10) and height 2 give a pivot of (0,0,2).
    Dim pivot As Point3 = collar - pivotHeight * unitVector
    Return New DatamineHole.HolePoint(pivot.x, pivot.y, pivot.z, j)

  End Function

  Private Sub AddCharge(ByRef hole As DatamineHole, r As DataRow)
    ' look for charges from collar to toe
    ' collar and toe of the charge are measured from the hole collar

    Dim collarAbs As Double = Double.NaN
    Dim toeAbs As Double = Double.NaN
    Dim charge As DeswikCharge = New DeswikCharge()

    If Not hasColumn(EXPLOSIVE_NAME) Then
      Exit Sub
    End If

    charge.Name = r.Field(Of String)(EXPLOSIVE_NAME)
    If String.IsNullOrWhiteSpace(charge.Name) Then
      Exit Sub
    End If

    ' Points(0) must be the collar and Points(1) the toe. For a duplicate row this is the length
    ' of the first hole with that name.
    Dim holeLength As Double = (CType(hole.Points(1), Point3) - CType(hole.Points(0), Point3)).magnitude()

    If hasColumn(CHARGE_COLLAR) Then
      collarAbs = ParseLength(r.Field(Of String)(CHARGE_COLLAR))
    End If
    If hasColumn(CHARGE_TOE) Then
      toeAbs = ParseLength(r.Field(Of String)(CHARGE_TOE))
    End If

    ' charge collar or toe cannot be empty
    If Double.IsNaN(collarAbs) OrElse Double.IsNaN(toeAbs) Then
      AddError(r, String.Format(My.Resources.StringResources.str_Charge_Collar_Or_Toe_Empty_Invalid, charge.Name, hole.Name))
      Exit Sub
    End If

    ' charge collar cannot lie beyond the charge toe
    If collarAbs - toeAbs > Tolerance Then
      AddError(r, String.Format(My.Resources.StringResources.str_Charge_Collar_Or_Toe_Empty_Invalid, charge.Name, hole.Name))
      Exit Sub
    End If

    ' clamp the charge into the hole
    Dim modified As Boolean = False
    ' Each end is clamped to 0..holeLength and the charge is kept. In a 20 m hole, a charge from
    ' 18 to 21 becomes 18 to 20 with one error.
    If collarAbs < 0 Then
      collarAbs = 0
      modified = True
    End If
    If collarAbs - holeLength > Tolerance Then
      collarAbs = holeLength
      modified = True
    End If
    If toeAbs < 0 Then
      toeAbs = 0
      modified = True
    End If
    If toeAbs - holeLength > Tolerance Then
      toeAbs = holeLength
      modified = True
    End If
    If modified Then
      AddError(r, My.Resources.StringResources.str_Charge_Collar_Or_Toe_Outside_Hole)
    End If

    charge.Collar = collarAbs
    charge.Toe = toeAbs
    hole.Charges.Add(charge)
  End Sub


  Private Function GetAzimuth(p As Plane3) As Double
    ' A plane's normal is perpendicular to it, so a quarter turn from the normal's azimuth gives
    ' the direction lying in the plane.
    Return (p.normal.azimuth() - Math.PI / 2).ToDegree()
  End Function

  Private Function GetDip(p As Plane3) As Double
    Return (p.normal.dump() + Math.PI / 2).ToDegree()

  End Function


#Region "IDatamineRingFormat"


#Region "Public funcitons"

  ''' <summary>
  ''' Besides checking, this sets hasXYZColumn and hasColumn, which Parse reads. It must therefore
  ''' run before Parse. The flags are only ever set, never cleared.
  ''' </summary>
  Public Function IsExpectedFormat(headers As IEnumerable(Of String)) As Boolean Implements IDatamineRingFormat.IsExpectedFormat
    If Not mandatoryColumns.All(Function(p) headers.Contains(p, headerComparer)) Then Return False

    ' Separate X/Y/Z columns win. The combined XYZ column is used only when one of them is
    ' missing.
    If Not COLLAR_COL.All(Function(p) headers.Contains(p, headerComparer)) Then
      If headers.Contains(COLLAR_XYZ, headerComparer) Then
        hasXYZColumn(Aspect.Collar) = True
      Else
        Return False
      End If
    End If

    If Not TOE_COL.All(Function(p) headers.Contains(p, headerComparer)) Then
      If headers.Contains(TOE_XYZ, headerComparer) Then
        hasXYZColumn(Aspect.Toe) = True
      Else
        Return False
      End If
    End If

    ' check for optional column presence
    For Each p As String In optionalColumns
      If headers.Contains(p, headerComparer) Then hasColumn(p) = True
    Next

    Return True
  End Function

  Public Function Parse(dt As DataTable) As List(Of DatamineRing) Implements IDatamineRingFormat.Parse

    Dim rings As New List(Of DatamineRing)

    ' scan the datatable for empty ring IDs
    For Each r As DataRow In dt.AsEnumerable.Where(Function(row) String.IsNullOrWhiteSpace(row.Field(Of String)(RINGID))).Select(Function(row) row)
      AddError(r, My.Resources.StringResources.str_Ring_Id_empty)
    Next

    ' trawl all unique ring IDs
    Dim lstRingId As IEnumerable(Of String) = dt.AsEnumerable.Where(Function(row) Not String.IsNullOrWhiteSpace(row.Field(Of String)(RINGID))).Select(Function(row) row.Field(Of String)(RINGID)).Distinct()

    Dim outlier As New List(Of DatamineRing)
    For Each ringName As String In lstRingId
      ' get holes of the given ring name in dataset.
      Dim holes As EnumerableRowCollection(Of DataRow)
      ' The ring match is case-sensitive, while hole names below are matched ignoring case.
      holes = dt.AsEnumerable.Where(Function(row) String.Equals(row.Field(Of String)(RINGID), ringName)).Select(Function(row) row)

      ' check if holes could be resolved
      If holes.Count = 0 Then
        Log.Warning(My.Resources.ConfigDegreeClockwiseOfSlope)
      End If

      Dim ring As New DatamineRing With {.Name = ringName}
      Dim dumps As EnumerableRowCollection(Of DataRow) =
        holes.Where(Function(row) Not String.IsNullOrWhiteSpace(row.Field(Of String)(DUMP))).Select(Function(row) row)
      If dumps.Count = 0 Then
        AddError(holes.First, String.Format(My.Resources.StringResources.str_No_valid_dump, ringName))
        Continue For
      End If
      ' The ring's dump comes from its first row with a non-blank dump. A ring with no such row is
      ' skipped.
      Dim pivotDump As DataRow = dumps.First()
      ring.Dump = pivotDump.Field(Of String)(DUMP)

      If hasColumn(RIG) AndAlso Not String.IsNullOrWhiteSpace(pivotDump.Field(Of String)(RIG)) Then ring.DrillRingName = pivotDump.Field(Of String)(RIG)

      Dim i As Integer = 0


      ' create holes, keeping track of holes that have the same name for a given ring definition.
      Dim newHole As DatamineHole = Nothing
      For Each r As DataRow In holes
        newHole = Nothing
        Dim holeName As String = r.Field(Of String)(HOLEID)
        If String.IsNullOrWhiteSpace(holeName) Then
          AddError(r, My.Resources.StringResources.str_Hole_Id_empty)
          Continue For
        End If

        ' there will be a mix of empty dump and valid dump values.
        If String.IsNullOrWhiteSpace(r.Field(Of String)(DUMP)) Then
          AddError(r, My.Resources.StringResources.str_empty_Dump)
          Continue For
        End If
        '''' get origin point
        Dim collarPoint As DatamineHole.HolePoint = GetHolePoint(Aspect.Collar, r, i)
        Dim toePoint As DatamineHole.HolePoint = GetHolePoint(Aspect.Toe, r, i)

        ' check for duplicates. A duplicate hole only gets the charges of the row
        Dim possibleDuplicates = ring.Holes.Values.Where(Function(h) String.Equals(h.Name, holeName, StringComparison.InvariantCultureIgnoreCase)).Select(Function(h) h)

        If collarPoint Is Nothing OrElse toePoint Is Nothing OrElse possibleDuplicates.Count > 0 Then
          If possibleDuplicates.Count > 0 Then
            newHole = possibleDuplicates.First()

            AddCharge(newHole, r)
          Else
            AddError(r, My.Resources.StringResources.str_Cannot_find_collar_toe_points)
          End If
          Continue For
        End If
        newHole = New DatamineHole With {.Name = holeName}

        ' the order of the add point matter
        newHole.Points.Add(collarPoint)
        newHole.Points.Add(toePoint)

        newHole.Pivot = GetPivot(r, dt, collarPoint, toePoint, i)

        'the radius length property will be overwritten if the dump dpe has its own column for radius value. Otherwise existing radius value should be retained. Return nothing in this case
        Dim newradius As Double? = GetRadius(r, dt)
        If newradius.HasValue Then newHole.Radius = newradius.Value

        If hasColumn(COMMENTS) Then newHole.Comments = r.Field(Of String)(COMMENTS)

        If hasColumn(BT) Then newHole.BreakThrough = If(r.Field(Of String)(BT), String.Empty).ToLower().Contains("true")


        AddCharge(newHole, r)

        ' i only advances for added holes, so keys run 0..i-1 with no gaps and match each point's
        ' index.
        ring.Holes.Add(i, newHole)
        i = i + 1
      Next

      If ring.Holes.Count >= 2 Then
        ' there are at least 2 holes to determine ring angles.
        ' Use the first two points of the first hole and the collar of the last hole
        Dim p As New Plane3(CType(ring.Holes(0).Points(0), Point3), CType(ring.Holes(0).Points(1), Point3), CType(ring.Holes(i - 1).Points(0), Point3))

        ring.Azimuth = GetAzimuth(p)
        ring.Dip = GetDip(p)

      ElseIf ring.Holes.Count = 1 Then
        ' azimuth and dip will be determined after all rings are read
        ring.Azimuth = Double.NaN
        ring.Dip = Double.NaN

        ' The ring also reaches rings.Add below, which lets the loop after this one find it with
        ' IndexOf.
        outlier.Add(ring)
      Else
        AddError(holes.First, String.Format(My.Resources.StringResources.str_No_valid_holes, ring.Name))
        Continue For
      End If

      ' execute after all holes are added
      ring.Origin = ring.Holes(0).Points(0)
      rings.Add(ring)

    Next


    ' assign azimuth to a ring with one hole from the neighbouring ring
    If outlier.Count > 0 Then
      ' Here the only ring is the one-hole ring, so the azimuth is fixed and the dip is taken from
      ' the number in the dump text.
      If rings.Count = 1 AndAlso outlier.Count = 1 Then
        rings(0).Azimuth = -90
        rings(0).Dip = calmeZo.Utilities.Strings.StringExtensions.ExtractDouble(rings(0).Dump)
      Else
        For Each ring As DatamineRing In outlier
          Dim i As Integer = rings.IndexOf(ring)
          Dim j As Integer
          ' last ring
          If i = rings.Count - 1 Then
            j = i - 1
          Else
            j = i + 1
          End If

          ' The plane is built from the outlier's collar and the direction to the neighbouring
          ' ring's origin.
          Dim p As New Plane3(CType(ring.Holes(0).Points(0), Point3), rings.Item(j).Origin - CType(ring.Holes(0).Points(0), Point3))
          ring.Azimuth = GetAzimuth(p)
          ring.Dip = GetDip(p)
        Next


      End If
    End If


    Return rings
  End Function

  Public ReadOnly Property FormatName As String Implements IDatamineRingFormat.FormatName
    Get
      Return My.Resources.format_CVS_Deswik
    End Get
  End Property

  Public ReadOnly Property Errors As List(Of Tuple(Of Integer, String)) Implements IDatamineRingFormat.Errors
    Get
      Return _errors
    End Get
  End Property
#End Region


#End Region
End Class

End Namespace
