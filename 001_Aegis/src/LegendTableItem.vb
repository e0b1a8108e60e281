' Shows a project legend as a report table: a header row, then one row per legend entry, with one
' column per LegendTableHeader. Cells in the Preview column draw each entry's fill and line
' colours instead of text. Reading a saved item must follow the write order: base data and
' headers, then the version number, then a flag, then the legend if there is one. Until a legend
' is set or read, the Legend property fills itself with a clone of the project's legend.
Imports System.ComponentModel
Imports DevComponents.DotNetBar
Imports calmeZo.Utilities.Extensions.SystemGraphics
Imports calmeZo.Utilities.Serialization.Binary

Public Class LegendTableItem
    Inherits CustomTableItem

    ''' <summary>The item as the report editor's menus insert it.</summary>
    Public Sub New()
    End Sub

    ''' <summary>The item read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As IO.Stream)
        ' Delegating to the parameterless constructor runs the field initializers first, so
        ' m_Version is set before ReadFromStream compares versions.
        Me.New()
        ReadFromStream(inputStream)
    End Sub

    Public Const LEGEND_PROPERTY_IDENTIFIER As String = "Legend"
    Dim m_Version As Integer = calmeZo.Aegis.Base.Version.MostRecent

    Public Overrides Sub ReadFromStream(inputStream As System.IO.Stream)
        ' The base reader rebuilds the columns as LegendTableHeader objects, which renderCell and
        ' populate later cast to.
        MyBase.ReadFromStreamAndReadHeaders(inputStream, GetType(LegendTableHeader))
        Dim br As System.IO.BinaryReader = New System.IO.BinaryReader(inputStream)
        Dim version = br.ReadInt32
        VersionHelpers.CheckVersion(m_Version, version, Me.GetType().Name)
        If br.ReadBoolean Then
            ' The legend reads itself straight from the stream, matching the m_Legend.Write call
            ' in writeToStream.
            m_Legend = New UUBase.Common.Core.Legend(inputStream)
        End If
    End Sub

    Public Overrides Sub writeToStream(outputStream As System.IO.Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        MyBase.writeToStream(outputStream, saveAsReleaseVersion)
        Dim bw As System.IO.BinaryWriter = New System.IO.BinaryWriter(outputStream)
        bw.Write(m_Version)
        bw.Flush()

        ' This flag tells ReadFromStream whether legend data follows. The field is used, not the
        ' property, so a project legend that was never fetched through Legend is not saved.
        bw.Write(m_Legend IsNot Nothing)
        If m_Legend Is Nothing Then Exit Sub
        m_Legend.Write(outputStream, saveAsReleaseVersion)
    End Sub

    Dim m_Legend As UUBase.Common.Core.Legend
    <Editor(GetType(LegendTypeEditor), GetType(System.Drawing.Design.UITypeEditor)),
     TypeConverter(GetType(LegendTypeConverter))>
    Public Property Legend As UUBase.Common.Core.Legend
        Get
            ' The legend is copied only on first access and only when a project is attached. After
            ' that, changes to the project's legend are not picked up.
            If m_Legend Is Nothing AndAlso _project IsNot Nothing AndAlso _project.Legend IsNot Nothing Then
                m_Legend = _project.Legend.Clone
            End If
            Return m_Legend
        End Get
        Set(value As UUBase.Common.Core.Legend)
            ' The comparison is by reference, so assigning the same instance skips the repopulate
            ' and the change notification.
            If value IsNot m_Legend Then
                m_Legend = value
                populate()
                OnPropertyChanged(LEGEND_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property


    Public Overrides ReadOnly Property tableName As String
        Get
            Return My.Resources.UI_Strings.str_Legend_Table
        End Get
    End Property

#Region "Properties"


    Protected Overrides Sub buildPropertySettingsList()
        MyBase.buildPropertySettingsList()

        Dim psLegend As PropertySettings = New PropertySettings(LEGEND_PROPERTY_IDENTIFIER)
        psLegend.DisplayName = My.Resources.UI_Strings.str_Legend

        _propertySettingsList.Add(psLegend)
    End Sub


#End Region

    Protected Overrides Sub renderCell(row As Integer, column As Integer, g As Graphics, bounds As System.Drawing.RectangleF)
        If _headers.Count = 0 OrElse Legend Is Nothing Then
            MyBase.renderCell(row, column, g, bounds)
        ElseIf CType(_headers(column), LegendTableHeader).ColumnValue = LegendTableHeader.TableField.Preview And row <> 0 Then
            Dim entry As UUBase.Common.Core.Legend.LegendEntry = Legend.Entries(row - 1)
            ' There is a 2-pixel inset on every side, so a cell 20 wide draws a swatch 16 wide. A
            ' cell narrower than 5 draws nothing at all.
            Dim drawingBounds As RectangleF = New RectangleF(bounds.X + 2, bounds.Y + 2, bounds.Width - 4, bounds.Height - 4)
            If drawingBounds.Width < 1 Then Exit Sub
            Using LineColor As New Pen(entry.LineColor),
                      FillBrush As New SolidBrush(entry.FillColor)
                g.FillRectangle(FillBrush, drawingBounds)
                g.DrawSafeRectangle(LineColor, drawingBounds.X, drawingBounds.Y, drawingBounds.Width, drawingBounds.Height)
            End Using
        Else
            MyBase.renderCell(row, column, g, bounds)
        End If


    End Sub


    <Editor(GetType(LegendTableHeader.CollectionEditor), GetType(System.Drawing.Design.UITypeEditor))>
     Public ReadOnly Property Columns As UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of TableHeader)
        Get
            Return _headers
        End Get
    End Property

    Public Overrides Sub LaunchEditor()
        ' Uses the editor registered for collections of LegendTableHeader, which edits _headers in
        ' place.
        Dim editor = CType(System.ComponentModel.TypeDescriptor.GetEditor(GetType(UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of LegendTableHeader)), GetType(System.Drawing.Design.UITypeEditor)), System.Drawing.Design.UITypeEditor)
        Dim isp As RuntimeServiceProvider = New RuntimeServiceProvider
        editor.EditValue(isp, isp, _headers)

    End Sub

    Protected Overrides Sub populate()
        If Legend Is Nothing Then
            ' Without a legend, the table is a single one-cell row holding the message.
            ReDim _data(0)
            _data(0) = {My.Resources.UI_Strings.str_No_legend_specified}
        Else
            ' Unit-dependent header and value texts default to metric when there is no project.
            Dim metric As Boolean = True
            If _project IsNot Nothing Then
                metric = _project.Metric
            End If
            Dim newData As New List(Of String())
            Dim header(_headers.Count - 1) As String
            For i As Integer = 0 To _headers.Count - 1
                header(i) = CType(_headers(i), LegendTableHeader).getHeader(metric)
            Next
            newData.Add(header)


            For Each entry As UUBase.Common.Core.Legend.LegendEntry In Legend.Entries
                ' A fresh array is made for each row, because the rows are stored by reference.
                ' With 3 columns and 2 entries, _data becomes 3 rows of 3 strings.
                ReDim header(_headers.Count - 1)
                For i As Integer = 0 To _headers.Count - 1
                    header(i) = CType(_headers(i), LegendTableHeader).getValue(entry, metric)
                Next
                newData.Add(header)
            Next

            _data = newData.ToArray
        End If
        ' The base populate runs only after _data has been rebuilt.
        MyBase.populate()
    End Sub

    ''' <summary>
    ''' Uses the same resource string as the Legend property's display name.
    ''' </summary>
    Public Overrides ReadOnly Property ItemName As String
        Get
            Return My.Resources.UI_Strings.str_Legend

        End Get
    End Property

End Class
