' A deprecated muck pile report table that adds a rock type, a bar color and an item context to a
' totals table. It is built either empty or from a stream. The stream path first reads the base
' data and headers, then a small versioned block of its own. writeToStream writes that block back
' in the same order after the base data. Cell drawing leaves tonnage bar graph cells below row 0
' blank, getRows yields no rows, and getError picks a message from the project and the rock type.
Imports calmeZo.Utilities.Serialization.Binary

Public Class MuckPileTableItem_DEPRECATED
    Inherits Aegis.CustomTableWithTotalsItem

    ''' <summary>A table whose headers are its columns.</summary>
    Public Sub New()
        MyBase.New(True)
    End Sub

    ''' <summary>The table read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As System.IO.Stream)
        Me.New()
        ' The parameterless constructor runs first so the base table exists before the stream
        ' fills in its state.
        ReadFromStream(inputStream)
    End Sub



    Private _maxTonnage As Double

    Public Const ROCK_TYPE_PROPERTY_IDENTIFIER As String = "RockType"
    Private _rockType As RockTypes

    Public Const BAR_COLOR_PROPERTY_IDENTIFIER As String = "BarColor"
    Private _barColor As Color

    Private _context As IReportItem.ItemContext

    ''' <summary>
    ''' Stored ahead of this item's own fields. Version 1 data has no context integer, so only
    ''' versions of 2 or more read one.
    ''' </summary>
    Private _CURRENT_VERSION As Integer = 2

    Enum RockTypes
        Ore = 0
        HostRock = 1
    End Enum

    Public Property RockType As RockTypes
        Get
            Return _rockType
        End Get
        Set(ByVal value As RockTypes)
            ' The change event is raised only when the value actually differs; assigning the same
            ' value again raises nothing.
            If _rockType <> value Then
                _rockType = value
                OnPropertyChanged(ROCK_TYPE_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

    Public Property BarColor As Color
        Get
            Return _barColor
        End Get
        Set(ByVal value As Color)
            If _barColor <> value Then
                _barColor = value
                OnPropertyChanged(BAR_COLOR_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

    <System.ComponentModel.Editor(GetType(MuckPileTableHeader_DEPRECATED.CollectionEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public ReadOnly Property Columns As UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of TableHeader)
        Get
            Return _headers
        End Get
    End Property

    Public Overrides Sub LaunchEditor()
        ' Looks up the editor registered for a collection of deprecated muck pile headers. It then
        ' edits _headers in place, with RuntimeServiceProvider acting as both the context and the
        ' service provider.
        Dim editor As System.Drawing.Design.UITypeEditor = CType(System.ComponentModel.TypeDescriptor.GetEditor(
            GetType(UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of MuckPileTableHeader_DEPRECATED)),
            GetType(System.Drawing.Design.UITypeEditor)), System.Drawing.Design.UITypeEditor)
        Dim provider As New RuntimeServiceProvider
        editor.EditValue(provider, provider, _headers)
    End Sub

    Public Overrides ReadOnly Property tableName() As String
        Get
            Return My.Resources.UI_Strings.str_Muck_Pile_Table
        End Get
    End Property

    Protected Overrides Sub buildPropertySettingsList()
        MyBase.buildPropertySettingsList()
        ' These two entries are appended after the base settings, so they appear after the
        ' inherited properties.
        Dim PS As New DevComponents.DotNetBar.PropertySettings(ROCK_TYPE_PROPERTY_IDENTIFIER)
        PS.DisplayName = My.Resources.UI_Strings.str_Rock_Type
        _propertySettingsList.Add(PS)
        PS = New DevComponents.DotNetBar.PropertySettings(BAR_COLOR_PROPERTY_IDENTIFIER)
        PS.DisplayName = My.Resources.UI_Strings.str_Bar_Color
        _propertySettingsList.Add(PS)
    End Sub

    Public Overrides Sub ReadFromStream(inputStream As IO.Stream)
        ReadFromStreamAndReadHeaders(inputStream, GetType(MuckPileTableHeader_DEPRECATED))

        Dim reader As New System.IO.BinaryReader(inputStream)
        ' A version outside 0 to 2 throws. For example, 3 is rejected, while 1 is accepted but
        ' leaves _context at the enum's zero value.
        Dim version As Integer = reader.ReadInt32()
        If version < 0 Or version > _CURRENT_VERSION Then
            Throw New Exception
        End If

        ' Must read in the same order writeToStream writes: color, rock type as Int32, then
        ' context as Int32.
        _barColor = reader.ReadColor()
        _rockType = CType(reader.ReadInt32(), RockTypes)
        If (version >= 2) Then
            _context = CType(reader.ReadInt32(), IReportItem.ItemContext)
        End If
    End Sub

    Public Overrides Sub writeToStream(outputStream As IO.Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        MyBase.writeToStream(outputStream, saveAsReleaseVersion)

        ' The writer is flushed rather than disposed, because disposing a BinaryWriter would close
        ' the caller's stream.
        Dim writer As New System.IO.BinaryWriter(outputStream)
        writer.Write(_CURRENT_VERSION)
        writer.Write(_barColor)
        writer.Write(CType(_rockType, Int32))
        writer.Write(CType(_context, Int32))
        writer.Flush()
    End Sub

    Protected Overrides Sub renderCell(ByVal row As Integer, ByVal column As Integer, ByVal g As Drawing.Graphics, ByVal bounds As RectangleF)
        ' The base class draws a cell unless its column is a tonnage bar graph and the row is not
        ' 0. For example, row 0 of that column is drawn, while row 3 is left empty.
        If Not (CType(_headers(column), MuckPileTableHeader_DEPRECATED).ColumnValue = MuckPileTableHeader_DEPRECATED.TableField.TonnageBarGraph And row <> 0) Then
            MyBase.renderCell(row, column, g, bounds)
        End If
    End Sub

    ''' <summary>
    ''' Adds value to each RGB channel and clamps the result to 0 to 255, keeping alpha. For
    ''' example, R 250 with +10 gives 255, and R 5 with -10 gives 0.
    ''' </summary>
    Private Function attenuateColor(ByVal Color As System.Drawing.Color, ByVal value As Integer) As Color
        Return System.Drawing.Color.FromArgb(Color.A, CByte(Math.Max(0, Math.Min(Color.R + value, &HFF))), CByte(Math.Max(0, Math.Min(Color.G + value, &HFF))), CByte(Math.Max(0, Math.Min(Color.B + value, &HFF))))
    End Function

    Protected Overrides Function getRows() As String()()
        ' Nothing is added to the list, so the table always gets zero rows.
        Dim Rows As New List(Of String())()


        Return Rows.ToArray
    End Function


    Protected Overrides Function getError() As String
        Dim ret As String
        If _project Is Nothing Then
            ret = My.Resources.UI_Strings.str_No_Project1
        Else
            ' Checks run in order: a missing project wins first. Otherwise a missing ore or host
            ' rock is reported only when it matches the selected rock type. For example, a project
            ' with ore and rock type Ore falls through to the generic muck pile message.
            If _project.Ore Is Nothing And _rockType = RockTypes.Ore Then
                ret = My.Resources.UI_Strings.str_No_ore_specified
            ElseIf _project.HostRock Is Nothing And _rockType = RockTypes.HostRock Then
                ret = My.Resources.UI_Strings.str_No_host_rock_specified
            Else
                ret = My.Resources.UI_Strings.str_No_Muckpile
            End If

        End If
        Return ret
    End Function

    Public Overrides ReadOnly Property Context As IReportItem.ItemContext
        Get
            ' Set only by ReadFromStream; a freshly constructed item returns the enum's zero
            ' value.
            Return _context
        End Get
    End Property

    Public Overrides ReadOnly Property ItemName As String
        Get
            Return My.Resources.UI_Strings.str_Muck_Pile_DEPRECATED
        End Get
    End Property

End Class
