' Holds one cost rule (a group, name, comment, product type and a cost with its unit) for pricing
' explosives, detonators, primers or other items, and raises PropertyChanged as each part is
' edited. The product type and the cost unit are kept in step. Setting Group can switch the
' product type by matching its localized description, and then forces a cost unit that fits that
' type. CostUnit accepts only units that fit the current type. Read and Write stream the fields in
' a fixed order behind a version number, Clone reuses that round trip, and shared helpers build
' the name strings that identify the item a rule prices.
Imports System.IO
Imports System.ComponentModel
Imports UUBase
Imports UUBase.Common.Core
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Units
Imports UUBase.Common.Core.Interfaces
Imports calmeZo.Utilities
Imports calmeZo.Utilities.Serialization.Binary

Partial Public Class CostRule
    Implements INotifyPropertyChanged
    Implements IStreamable

#Region "INotifyPropertyChanged"
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Setters pass either a literal or one of the PI_ constants, which hold the same text as the
    ''' property name.
    ''' </summary>
    Public Sub OnPropertyChanged(ByVal str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub
#End Region

    Private _metadata As MetaData
    ''' <summary>
    ''' Created on first use, so a new rule or one read without metadata still has somewhere to
    ''' record update times. Write checks the field rather than this property, so metadata is only
    ''' written once something has read or set it.
    ''' </summary>
    Private ReadOnly Property md() As MetaData
        Get
            If _metadata Is Nothing Then
                _metadata = New MetaData()
            End If
            Return _metadata
        End Get
    End Property

    Public Const PI_DATE_CREATED = "DateCreated"
    Public ReadOnly Property DateCreated() As DateTime?
        Get
            Return md.DateCreated
        End Get
    End Property
    Public Const PI_DATE_UPDATED = "DateUpdated"
    Public ReadOnly Property DateUpdated() As DateTime?
        Get
            Return md.DateUpdated
        End Get
    End Property

    Public Const PI_COMMENTS = "Comments"
    Private m_comments As String = Nothing
    Public Property Comments() As String
        Get
            Return m_comments
        End Get
        Set(ByVal value As String)
            ' String.Equals treats two Nothing values as equal, so clearing an unset comment
            ' raises nothing and leaves the update time alone.
            If Not String.Equals(value, m_comments) Then
                m_comments = value
                md.DateUpdated = Date.Now
                OnPropertyChanged("Comments")
            End If
        End Set
    End Property

    Public Const PI_IS_DATABASE_ITEM = "isDatabaseItem"
    Private m_is_databaseitem As Boolean = False
    Public Property isDatabaseItem() As Boolean
        Get
            Return m_is_databaseitem
        End Get
        Set(ByVal value As Boolean)
            ' Unlike the other setters, this one leaves DateUpdated unchanged. While the flag is
            ' True, the Name setter ignores new values.
            If value = m_is_databaseitem Then
                Return
            End If

            m_is_databaseitem = value
            OnPropertyChanged("isDatabaseItem")
        End Set
    End Property

    Public Enum ProductType
        <LocalizableDescription("str_None")> None = 0
        <LocalizableDescription("str_Explosive")> Explosive
        <LocalizableDescription("str_Detonator1")> Detonator
        <LocalizableDescription("str_Primer1")> Primer
    End Enum

    Public Const PI_PRODUCT_TYPE = "Product"
    Private m_product_type As ProductType
    Public Property Product() As ProductType
        Get
            Return m_product_type
        End Get
        Set(ByVal value As ProductType)
            ' Raises the event even when the value is unchanged. It neither stamps the update time
            ' nor adjusts the cost unit as the Group setter does.
            m_product_type = value
            OnPropertyChanged("Product")
        End Set
    End Property

    Public Const PI_GROUP = "Group"
    Private m_group As String
    Public Property Group() As String
        Get
            ' For any product type other than None, the reported group is the type's localized
            ' description, so m_group is only visible for None. For example, a Detonator rule
            ' reports the Detonator description whatever m_group holds.
            If m_product_type <> ProductType.None Then
                Return LocalizableDescriptionAttribute.GetEnumDescription(m_product_type, 0)
            Else
                Return m_group
            End If
        End Get
        Set(ByVal value As String)
            m_group = value

            md.DateUpdated = Date.Now

            ' Text equal to a type's description selects that type. Text matching none leaves the
            ' type as it was, so a rule already set to Primer stays Primer.
            If String.Equals(m_group, LocalizableDescriptionAttribute.GetEnumDescription(ProductType.Explosive, 0)) Then
                m_product_type = ProductType.Explosive
            ElseIf String.Equals(m_group, LocalizableDescriptionAttribute.GetEnumDescription(ProductType.Detonator, 0)) Then
                m_product_type = ProductType.Detonator
            ElseIf String.Equals(m_group, LocalizableDescriptionAttribute.GetEnumDescription(ProductType.Primer, 0)) Then
                m_product_type = ProductType.Primer
            End If

            ' An explosive keeps per_kg or per_lb if one is already chosen and otherwise picks one
            ' by ProjectMetricUnits. Detonators and primers are priced per_det, and anything else
            ' is reset to per_ft, so a None rule priced per_m becomes per_ft.
            If m_product_type = ProductType.Explosive Then
                If Cost.Unit <> Units.Cost.unit.per_kg AndAlso Cost.Unit <> Units.Cost.unit.per_lb Then
                    Cost.Unit = If(ProjectMetricUnits, Units.Cost.unit.per_kg, Units.Cost.unit.per_lb)
                End If
            ElseIf m_product_type = ProductType.Detonator Then
                Cost.Unit = Units.Cost.unit.per_det
            ElseIf m_product_type = ProductType.Primer Then
                Cost.Unit = Units.Cost.unit.per_det
            Else
                Cost.Unit = Units.Cost.unit.per_ft
            End If

            OnPropertyChanged("Group")
        End Set
    End Property

    Public Const PI_NAME = "Name"
    Private m_name As String
    Public Property Name() As String
        Get
            Return m_name
        End Get
        Set(ByVal value As String)
            If String.Equals(value, m_name) Then
                Return
            End If

            ' Names of database items are fixed; new values are dropped silently, with no event.
            If isDatabaseItem Then
                Return
            End If

            m_name = value
            md.DateUpdated = Date.Now

            OnPropertyChanged("Name")
        End Set
    End Property

    Public Const PI_COST = "Cost"
    Private m_cost As CostUnitValue
    Public Property Cost() As CostUnitValue
        Get
            If m_cost Is Nothing Then
                ' Goes through the setter rather than the field, so the new value gets the change
                ' handler attached. On first read this also stamps DateUpdated and raises Cost.
                Me.Cost = New CostUnitValue()
            End If
            Return m_cost
        End Get
        Set(ByVal value As CostUnitValue)
            ' Uses CostUnitValue's own equality, so an equal but distinct value is not stored and
            ' gets no handler.
            If Object.Equals(value, m_cost) Then
                Return
            End If

            m_cost = value
            md.DateUpdated = Date.Now

            If m_cost IsNot Nothing Then
                ' Edits made on the value object itself, such as its Unit or Value, reach this
                ' rule through OnCostChanged.
                AddHandler m_cost.PropertyChanged, AddressOf OnCostChanged
            End If

            OnPropertyChanged("Cost")
        End Set
    End Property

    ''' <summary>
    ''' Relays a change inside the cost object as a change of Cost and stamps the update time.
    ''' CostUnit and CostDoubleValue raise their own names on top of this one.
    ''' </summary>
    Private Sub OnCostChanged(ByVal sender As Object, ByVal e As EventArgs)
        md.DateUpdated = Date.Now
        OnPropertyChanged("Cost")
    End Sub

    Public Const PI_COST_UNIT = "CostUnit"
    Public Property CostUnit() As Units.Cost.unit
        Get
            Return Cost.Unit
        End Get
        Set(ByVal value As Units.Cost.unit)
            If value = Cost.Unit Then
                Return
            End If

            ' Accepts only units fitting the product type: kg or lb for explosives, per detonator
            ' for detonators and primers, and tonnes, short tons, feet, metres or inches for
            ' anything else. A rejected value leaves the unit as it was, but the event is still
            ' raised, so a bound view reads the old unit back. For example, a Detonator rule given
            ' per_kg falls through every branch.
            If m_product_type = ProductType.Explosive AndAlso (value = Units.Cost.unit.per_kg OrElse value = Units.Cost.unit.per_lb) Then
                Cost.Unit = value
            ElseIf m_product_type = ProductType.Detonator AndAlso value = Units.Cost.unit.per_det Then
                Cost.Unit = value
            ElseIf m_product_type = ProductType.Primer AndAlso value = Units.Cost.unit.per_det Then
                Cost.Unit = value

            ElseIf m_product_type <> ProductType.Explosive AndAlso m_product_type <> ProductType.Detonator AndAlso m_product_type <> ProductType.Primer Then
                If value = Units.Cost.unit.per_t OrElse value = Units.Cost.unit.per_short_ton OrElse value = Units.Cost.unit.per_ft OrElse value = Units.Cost.unit.per_m OrElse value = Units.Cost.unit.per_in Then
                    Cost.Unit = value
                End If
            End If

            OnPropertyChanged(PI_COST_UNIT)
        End Set
    End Property

    Public Const PI_COST_VALUE = "CostDoubleValue"
    Public Property CostDoubleValue() As Double
        Get
            Return Cost.Value
        End Get
        Set(ByVal value As Double)
            ' Differences below 0.0001 count as no change, so setting 12.00005 over 12 does
            ' nothing.
            If Math.Abs(Cost.Value - value) < 0.0001 Then
                Return
            End If

            Cost.Value = value
            OnPropertyChanged(PI_COST_VALUE)
        End Set
    End Property

    ''' <summary>
    ''' Read only by the Group setter, to choose between per_kg and per_lb for explosives; it raises
    ''' no event.
    ''' </summary>
    Public Property ProjectMetricUnits() As Boolean
        Get
            Return _ProjectMetricUnits
        End Get
        Set(ByVal value As Boolean)
            If _ProjectMetricUnits <> value Then _ProjectMetricUnits = value
        End Set
    End Property
    Private _ProjectMetricUnits As Boolean = False

    ''' <summary>The number in the second line of a costing name (the diameter in a charge's name).</summary>
    Public Const DiameterPattern As String = "\d+(\.\d+)?"
    ''' <summary>The number in the second line of a costing name (the leg length in a detonator's name).</summary>
    Public Const LengthPattern As String = "\d+(\.\d+)?"

    ''' <summary>
    ''' Leaves every field unset; Cost and the metadata are created on first access.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>Reads a rule written by Write.</summary>
    Public Sub New(ByVal inputStream As System.IO.Stream)
        Read(inputStream)
    End Sub

    ''' <summary>
    ''' Written first by Write. Read passes it and the stored number to VersionHelpers.CheckVersion
    ''' before reading any fields.
    ''' </summary>
    Private Const CURRENT_FILE_VERSION As Integer = 1
    Public Sub Read(ByVal inputStream As System.IO.Stream) Implements UUBase.Common.Core.Interfaces.IStreamable.Read
        Dim reader As New BinaryReader(inputStream)
        Dim version_id As Integer = reader.ReadInt32
        VersionHelpers.CheckVersion(CURRENT_FILE_VERSION, version_id, Me.GetType().Name)
        ' Each optional field follows a Boolean presence flag, in the order Write emits them:
        ' group, name, database flag, metadata, cost, comments, then the product type as a 32-bit
        ' integer.
        If version_id >= 1 Then
            ' Fields are assigned directly, bypassing the setters, so a database item's fixed Name
            ' can still be loaded without events or update stamps. isDatabaseItem is the
            ' exception: it goes through its property.
            If reader.ReadBoolean Then m_group = reader.ReadString
            If reader.ReadBoolean Then m_name = reader.ReadString
            isDatabaseItem = reader.ReadBoolean
            ' MetaData and CostUnitValue read from the same stream, so each must consume exactly
            ' what its Write produced, or every later field shifts.
            If reader.ReadBoolean Then _metadata = New MetaData(inputStream)
            If reader.ReadBoolean Then m_cost = New CostUnitValue(inputStream)
            If reader.ReadBoolean Then m_comments = reader.ReadString

            m_product_type = reader.ReadInt32

            ' The handler is attached here because the field was set directly rather than through
            ' Cost.
            If m_cost IsNot Nothing Then AddHandler m_cost.PropertyChanged, AddressOf OnCostChanged
        End If
    End Sub

    Public Sub Write(ByVal outputStream As System.IO.Stream, ByVal saveAsReleaseVersion As calmeZo.Aegis.Base.Version) Implements UUBase.Common.Core.Interfaces.IStreamable.Write
        Dim writer As New BinaryWriter(outputStream)
        writer.Write(CURRENT_FILE_VERSION)

        ' Group is read through the property, so for any product other than None the localized
        ' description is stored in place of m_group. On reading, that text lands in m_group.
        writer.Write(Group IsNot Nothing)
        If Group IsNot Nothing Then writer.Write(Group)
        writer.Write(Name IsNot Nothing)
        If Name IsNot Nothing Then writer.Write(Name)
        writer.Write(isDatabaseItem)
        writer.Write(_metadata IsNot Nothing)
        If _metadata IsNot Nothing Then _metadata.Write(outputStream, saveAsReleaseVersion)
        writer.Write(m_cost IsNot Nothing)
        If m_cost IsNot Nothing Then m_cost.Write(outputStream, saveAsReleaseVersion)
        writer.Write(m_comments IsNot Nothing)
        If m_comments IsNot Nothing Then writer.Write(Comments)
        ' The product type comes last, as its integer value, matching the final read in Read.
        writer.Write(CInt(m_product_type))

    End Sub

#Region "Object overrides"
    ''' <summary>
    ''' Group and Name compare ignoring case in the current culture, Comments compare exactly, Cost
    ''' uses its own Equals, and Product must match. isDatabaseItem and the metadata dates play no
    ''' part. A subclass instance never equals a base instance, because the runtime types must be
    ''' identical. Reading Cost creates an empty cost on either rule that lacks one.
    ''' </summary>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If Me Is obj Then
            Return True
        End If

        If obj Is Nothing OrElse obj.GetType IsNot Me.GetType Then Return False

        Dim other As CostRule = DirectCast(obj, CostRule)

        If Not String.Equals(Group, other.Group, StringComparison.CurrentCultureIgnoreCase) Then
            Return False
        End If

        If Not String.Equals(Name, other.Name, StringComparison.CurrentCultureIgnoreCase) Then
            Return False
        End If

        If Not String.Equals(Comments, other.Comments) Then
            Return False
        End If

        If Not Object.Equals(Cost, other.Cost) Then
            Return False
        End If

        If Product <> other.Product Then
            Return False
        End If

        Return True
    End Function
    Public Overrides Function GetHashCode() As Integer
        Return HashCodes.CreateHashCode()
    End Function
#End Region

#Region "Clone"
    ''' <summary>
    ''' Copies by writing to a memory stream and reading back, so the clone gets its own metadata
    ''' and cost objects. Only what Write carries is copied; ProjectMetricUnits and event
    ''' subscribers are not.
    ''' </summary>
    Public Function Clone() As CostRule
        Dim memory_stream As New System.IO.MemoryStream
        Write(memory_stream, 1000)
        memory_stream.Seek(0, IO.SeekOrigin.Begin)
        Return New CostRule(memory_stream)
    End Function
#End Region

#Region "Costing names"
    ''' <summary>
    ''' Takes the leg length at the priming point's distance to the collar, in metres. When
    ''' baseUnits is False, it converts the length to feet and rounds up to 0.01; for example, 10 m
    ''' becomes 32.8084 ft and then 32.81 ft. A length in metres is formatted unrounded.
    ''' </summary>
    Public Shared Function GetDetonatorCostingName(ByRef primingPoint As UUBase.Common.Core.PrimingPoint, ByVal baseUnits As Boolean) As String
        If primingPoint Is Nothing Then Return String.Empty

        Dim leg_length As Double = primingPoint.Detonator.GetLegLength(primingPoint.distanceToCollar)
        Dim len_convert As New LengthConverter(Length.Unit.m, Length.Unit.ft)
        Dim rounder As New Rounding(Rounding.RoundingOptions.Up, 0.01)
        If Not baseUnits Then leg_length = rounder.Round(len_convert.ConvertFromBase(leg_length))

        Dim priming_detonator As UUBase.Common.Core.Detonator = primingPoint.Detonator
        ' A NaN length yields the not-found text naming the detonator instead of a measurement.
        If Double.IsNaN(leg_length) Then Return String.Format(My.Resources.UI_Strings.str_Not_Found, priming_detonator.Name)

        Return String.Format(My.Resources.UI_Strings.str_costnamewithmeasurement, priming_detonator.Name, leg_length, If(baseUnits, len_convert.BaseUnit, len_convert.TargetUnit))
    End Function

    ''' <summary>
    ''' Same format and rounding as the priming-point overload, but for a known detonator and a leg
    ''' length in metres, and with no NaN check.
    ''' </summary>
    Public Shared Function GetDetonatorCostingName(ByRef detonator As UUBase.Common.Core.Detonator, ByVal leg_length_m As Double, ByVal baseUnits As Boolean) As String
        If detonator Is Nothing Then Return String.Empty

        Dim len_convert As New LengthConverter(Length.Unit.m, Length.Unit.ft)
        Dim rounder As New Rounding(Rounding.RoundingOptions.Up, 0.01)
        Dim leg_length_ft As Double = leg_length_m
        If Not baseUnits Then leg_length_ft = rounder.Round(len_convert.ConvertFromBase(leg_length_m))
        Return String.Format(My.Resources.UI_Strings.str_costnamewithmeasurement, detonator.Name, leg_length_ft, If(baseUnits, len_convert.BaseUnit, len_convert.TargetUnit))
    End Function

    ''' <summary>
    ''' A primer's costing name is just its name, with no measurement.
    ''' </summary>
    Public Shared Function GetPrimerCostingName(ByRef primingPoint As UUBase.Common.Core.PrimingPoint) As String
        If primingPoint Is Nothing Then Return String.Empty

        Return primingPoint.Primer.Name
    End Function

    ''' <summary>
    ''' Bulk explosives are named without a size, and a charge with no explosive gives an empty
    ''' string. Packaged explosives add the diameter, twice the radius in metres, converted to mm
    ''' when baseUnits is True or to inches otherwise, then rounded up to 0.01. For example, a
    ''' radius of 0.0508 m gives 101.6 mm or 4 in.
    ''' </summary>
    Public Shared Function GetExplosiveCostingName(ByRef charge As UUBase.Common.Core.Charge, ByVal baseUnits As Boolean) As String
        If charge Is Nothing Then Return String.Empty

        Dim value As Double
        If charge.Explosive Is Nothing Then
            Return String.Empty
        ElseIf charge.Explosive.IsBulkProduct Then
            Return String.Format(My.Resources.UI_Strings.str_explosivename_only, charge.Explosive.Name)
        Else
            value = charge.Radius * 2.0
        End If

        Dim len_convert As New LengthConverter(Length.Unit.m, If(baseUnits, Length.Unit.mm, Length.Unit.inch))
        Dim rounder As New Rounding(Rounding.RoundingOptions.Up, 0.01)

        value = rounder.Round(len_convert.ConvertFromBase(value))
        Return String.Format(My.Resources.UI_Strings.str_costnamewithmeasurement, charge.Explosive.Name, value, len_convert.TargetUnit)
    End Function

    ''' <summary>
    ''' Overload taking the diameter in mm; a NaN diameter gives the name-only text, as for a bulk
    ''' product. With baseunits, the mm value is only rounded up. Otherwise it becomes inches, so 76
    ''' mm gives 2.992 in, rounded up to 3.00.
    ''' </summary>
    Public Shared Function GetExplosiveCostingName(ByRef explosive As UUBase.Common.Core.Explosive, ByVal diameter_mm As Double, ByVal baseunits As Boolean) As String
        If explosive Is Nothing Then Return String.Empty
        If Double.IsNaN(diameter_mm) Then Return String.Format(My.Resources.UI_Strings.str_explosivename_only, explosive.Name)

        Dim len_convert As New LengthConverter(Length.Unit.mm, Length.Unit.inch)
        Dim rounder As New Rounding(Rounding.RoundingOptions.Up, 0.01)
        Dim value As Double = rounder.Round(If(baseunits, diameter_mm, len_convert.ConvertFromBase(diameter_mm)))
        Return String.Format(My.Resources.UI_Strings.str_costnamewithmeasurement, explosive.Name, value, If(baseunits, len_convert.BaseUnit, len_convert.TargetUnit))
    End Function
#End Region
End Class
