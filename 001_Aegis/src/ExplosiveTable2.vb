' Builds a report table with one row per explosive, taking explosive masses from the project,
' scenario, ring set, ring or blast that the stored context selects, and filling each cell through
' the column headers. The context comes either from the integer constructor or from the stream. In
' the stream it follows the base table data and a version number, so ReadFromStream and
' writeToStream must keep the same order. getError reports a missing or empty source for the
' current context. The columns are PerExplosiveTableHeader objects, edited through a collection
' editor from the property grid or LaunchEditor.
Imports System.ComponentModel
Imports System.IO
Imports UU.Aegis
Imports UU.Aegis.Reports
Imports UUBase.Common.Core
Imports UUBase.Common.DataStructures
''' <summary>
''' This class is a variation on <see cref="DistancePerExplosiveTable"/> and should be kept in sync with that one.
''' </summary>
Partial Public Class ExplosiveTable2
    Inherits CustomTableWithTotalsItem

    ''' <summary>A table whose headers are its columns.</summary>
    Public Sub New()
        ' True is passed so the base class treats the headers as the table's columns.
        MyBase.New(True)
    End Sub

    ''' <summary>The table read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As System.IO.Stream)
        Me.New()
        ' Chains to the parameterless constructor first so the base table exists before the stream
        ' fills its headers, version and context.
        ReadFromStream(inputStream)
    End Sub

    ''' <summary>The table of a context (IReportItem.ItemContext as a number), as the report editor's menus insert it.</summary>
    Public Sub New(context As Integer)
        Me.New()
        ' CType performs no range check, so an integer outside the enum is stored as is and later
        ' falls to Case Else, which yields no rows.
        _context = CType(context, IReportItem.ItemContext)
    End Sub

    ''' <summary>Reads what writeToStream writes: the table with its columns, then the version and the context.</summary>
    Public Overrides Sub ReadFromStream(inputStream As Stream)
        ' Headers are read as PerExplosiveTableHeader because row building casts each header to
        ' that type.
        ReadFromStreamAndReadHeaders(inputStream, GetType(PerExplosiveTableHeader))
        Dim reader As New BinaryReader(inputStream)
        ' The stored version is read before the context and passed to CheckVersion with the
        ' current one and the type name, matching the order writeToStream writes them.
        calmeZo.Utilities.Serialization.Binary.VersionHelpers.CheckVersion(_CURRENT_VERSION, reader.ReadInt32(), Me.GetType.Name)
        _context = CType(reader.ReadInt32(), IReportItem.ItemContext)
    End Sub


    ''' <summary>
    ''' Gives the property grid the PerExplosiveTableHeader collection editor for the columns, the
    ''' same editor LaunchEditor looks up.
    ''' </summary>
    <Editor(GetType(PerExplosiveTableHeader.CollectionEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public ReadOnly Property Columns As ObservableCollectionWithElementPropertyChanged(Of TableHeader)
        Get
            Return _headers
        End Get
    End Property
    Public Overrides Sub LaunchEditor()
        ' Finds the editor registered for a PerExplosiveTableHeader collection and edits _headers
        ' in place, with RuntimeServiceProvider serving as both context and service provider.
        With DirectCast(ComponentModel.TypeDescriptor.GetEditor(GetType(ObservableCollectionWithElementPropertyChanged(Of PerExplosiveTableHeader)), GetType(System.Drawing.Design.UITypeEditor)), Drawing.Design.UITypeEditor)
            Dim p As New RuntimeServiceProvider
            .EditValue(p, p, _headers)
        End With
    End Sub

    ''' <summary>
    ''' Each row holds one cell per header, in header order, and keeps its explosive as the row
    ''' object so callers can trace a row back to it.
    ''' </summary>
    Public Overrides Function GetUnformattedObjectRows() As List(Of TableItemRow)
        Dim result As New List(Of TableItemRow)

        'Iterate Explosives To Build Table
        '=================================
        Dim explosivesWithMass As New Dictionary(Of Explosive, Double)

        Select Case Context
            Case IReportItem.ItemContext.Project
                Dim scenarios = _project.Scenarios
                If scenarios.Count > 0 Then
                    ' Copying the first scenario's dictionary means the += below writes into a new
                    ' dictionary, not the one that scenario returned.
                    explosivesWithMass = New Dictionary(Of Explosive, Double)(scenarios.First.GetMassByExplosiveDictionary)
                    Dim firstRing As Boolean = True
                    For Each thisScenario In scenarios
                        ' The first scenario already seeded the totals, so it is skipped to avoid
                        ' counting it twice.
                        If firstRing Then
                            firstRing = False
                            Continue For
                        End If
                        For Each explosiveUse In thisScenario.GetMassByExplosiveDictionary
                            If explosivesWithMass.ContainsKey(explosiveUse.Key) Then
                                ' Masses for the same explosive are summed across scenarios; e.g.
                                ' {E1:10} and {E1:5, E2:3} give {E1:15, E2:3}.
                                explosivesWithMass(explosiveUse.Key) += explosiveUse.Value
                            Else
                                explosivesWithMass.Add(explosiveUse.Key, explosiveUse.Value)
                            End If
                        Next
                    Next

                End If
            Case IReportItem.ItemContext.Scenario
                explosivesWithMass = _scenario.GetMassByExplosiveDictionary
            Case IReportItem.ItemContext.RingSet
                explosivesWithMass = _ringSet.MassByExplosive
            Case IReportItem.ItemContext.Ring
                explosivesWithMass = _ring.MassByExplosive
            Case IReportItem.ItemContext.Blast
                explosivesWithMass = _blast.GetMassByExplosive
            ' An unrecognised context produces an empty table rather than an error.
            Case Else
                Return result
        End Select
        For Each explosiveUse In explosivesWithMass
            Dim ex = explosiveUse.Key
            Dim thisRow As New TableItemRow(New List(Of Object))
            For columnIndex = 0 To _headers.Count - 1
                ' A header that is not a PerExplosiveTableHeader makes DirectCast throw; getValue
                ' receives the explosive and its total mass.
                thisRow.Data.Add(DirectCast(_headers(columnIndex), PerExplosiveTableHeader).getValue(explosiveUse.Key, explosiveUse.Value))
            Next
            thisRow.ReferenceToRowObject = ex
            result.Add(thisRow)
        Next
        Return result
    End Function
    ''' <summary>
    ''' Returns a message when the selected source is absent or empty, and Nothing when it is usable
    ''' or the context matches no case.
    ''' </summary>
    Protected Overrides Function getError() As String
        Select Case Context
            Case IReportItem.ItemContext.Project
                If _project Is Nothing OrElse _project.Scenarios Is Nothing OrElse _project.Scenarios.Count = 0 Then
                    Return My.Resources.UI_Strings.str_No_Project_or_Scenario
                End If
            Case IReportItem.ItemContext.Scenario
                If _scenario Is Nothing OrElse _scenario.RingSets Is Nothing OrElse _scenario.RingSets.Count = 0 Then
                    Return My.Resources.UI_Strings.str_No_Scenario
                End If
            Case IReportItem.ItemContext.RingSet
                If _ringSet Is Nothing OrElse _ringSet.RingCount = 0 Then
                    Return My.Resources.UI_Strings.str_No_Ring_Set
                End If
            Case IReportItem.ItemContext.Ring
                If _ring Is Nothing OrElse _ring.Ring Is Nothing Then
                    Return My.Resources.UI_Strings.str_No_Ring
                End If
            Case IReportItem.ItemContext.Blast
                If _blast Is Nothing OrElse _blast.MassOfExplosives <= 0 Then
                    Return My.Resources.UI_Strings.str_No_blast
                End If
        End Select
        'If all checks pass, return Nothing.
        Return Nothing
    End Function
    Public Overrides ReadOnly Property Context As IReportItem.ItemContext
        Get
            Return _context
        End Get
    End Property
    ''' <summary>
    ''' Set only by the integer constructor and ReadFromStream; the default is the enum's zero
    ''' value.
    ''' </summary>
    Private _context As IReportItem.ItemContext

    Public Overrides ReadOnly Property tableName As String
        Get
            Return My.Resources.UI_Strings.str_Explosive_Table
        End Get
    End Property
    Public Overrides Sub writeToStream(outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        MyBase.writeToStream(outputStream, saveAsReleaseVersion)
        ' The writer is flushed but not disposed, because disposing a BinaryWriter closes the
        ' underlying stream, which later items still use.
        Dim myWriter As New BinaryWriter(outputStream)

        'CHANGE CHANGELOG AND DUPLICATE READTOSTREAM FUNCTION IF THIS ITEM IS ALTERED IN A WAY THAT IT WILL NO LONGER BE BACKWARD COMPATIBLE.
        myWriter.Write(_CURRENT_VERSION)
        ' The context is written as an Int32 after the version, the same order ReadFromStream
        ' reads them back.
        myWriter.Write(CInt(_context))
        myWriter.Flush()
    End Sub

    Public Overrides ReadOnly Property ItemName As String
        Get
            Return My.Resources.UI_Strings.str_Explosive_Table
        End Get
    End Property
    ''' <summary>
    ''' Written to each stream and checked on read; change it together with the read logic when the
    ''' format changes.
    ''' </summary>
    Private _CURRENT_VERSION As Integer = 1
End Class
