' Produces the deprecated form of the explosive table as text rows: one row per explosive in the
' context-selected source, plus an optional totals row. Every cell is filled with the blank-cell
' string. It picks the mass dictionary by context the same way the newer explosive table does and
' shares its getError checks. Only the headers are read from the stream.
Imports System.ComponentModel
Imports UU
Imports UU.Aegis
Imports UU.Aegis.Reports
Imports UUBase.Common.Core
Imports UUBase.Common.DataStructures
''' <summary>
''' This class is a variation on <see cref="DistancePerExplosiveTable"/> and should be kept in sync with that one.
''' </summary>
Partial Public Class ExplosiveTable_DEPRECATED
    Inherits CustomTableWithTotalsItem

    ''' <summary>A table whose headers are its columns.</summary>
    Public Sub New()
        ' True makes the base class treat the headers as the table's columns.
        MyBase.New(True)
    End Sub

    ''' <summary>The table read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As System.IO.Stream)
        Me.New()
        ReadFromStream(inputStream)
    End Sub

    ''' <summary>Its headers are read back as PerExplosiveTableHeader, as it casts them.</summary>
    Public Overrides Sub ReadFromStream(inputStream As IO.Stream)
        ' Only the headers are read here, as PerExplosiveTableHeader; no version or context
        ' follows in the stream.
        ReadFromStreamAndReadHeaders(inputStream, GetType(PerExplosiveTableHeader))
    End Sub


    ''' <summary>
    ''' Lets the property grid edit the columns with the PerExplosiveTableHeader collection editor.
    ''' </summary>
    <Editor(GetType(PerExplosiveTableHeader.CollectionEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public ReadOnly Property Columns As ObservableCollectionWithElementPropertyChanged(Of TableHeader)
        Get
            Return _headers
        End Get
    End Property
    Public Overrides Sub LaunchEditor()
        ' Looks up the editor registered for a PerExplosiveTableHeader collection and edits
        ' _headers in place through RuntimeServiceProvider.
        With DirectCast(ComponentModel.TypeDescriptor.GetEditor(GetType(ObservableCollectionWithElementPropertyChanged(Of PerExplosiveTableHeader)), GetType(System.Drawing.Design.UITypeEditor)), Drawing.Design.UITypeEditor)
            Dim p As New RuntimeServiceProvider
            .EditValue(p, p, _headers)
        End With
    End Sub

    '''<inheritdoc/>
    Protected Overrides Function getRows() As String()()
        ' Each row is a string array with one entry per header.
        Dim rows As New List(Of String())
        Dim thisRow As String() = New String(_headers.Count - 1) {}
        Dim explosivesWithMass As New Dictionary(Of Explosive, Double)

        Select Case Context
            Case IReportItem.ItemContext.Project
                Dim scenarios = _project.Scenarios
                If scenarios.Count > 0 Then
                    ' The first scenario's masses are copied so later additions do not write into
                    ' the dictionary that scenario returned.
                    explosivesWithMass = New Dictionary(Of Explosive, Double)(scenarios.First.GetMassByExplosiveDictionary)
                    Dim firstRing As Boolean = True
                    For Each thisScenario In scenarios
                        ' The first scenario already seeded the totals and is skipped to avoid
                        ' counting it twice.
                        If firstRing Then
                            firstRing = False
                            Continue For
                        End If
                        For Each explosiveUse In thisScenario.GetMassByExplosiveDictionary
                            ' Masses of an explosive already present are added; new explosives are
                            ' inserted with their own mass.
                            If explosivesWithMass.ContainsKey(explosiveUse.Key) Then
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
            ' Unknown contexts return an empty array, with no totals row.
            Case Else
                Return rows.ToArray
        End Select

        ' Only the number of explosives matters here; each one adds a row regardless of its mass.
        For Each explosiveUse In explosivesWithMass
            Dim ex = explosiveUse.Key
            ' A fresh array per row keeps the rows from sharing one array.
            thisRow = New String(_headers.Count - 1) {}
            For columnIndex = 0 To _headers.Count - 1
                ' Every cell gets the blank-cell string; e.g. 2 explosives and 3 headers give two
                ' rows of three blank cells.
                thisRow(columnIndex) = My.Resources.UI_Strings.str_BlankCell
            Next
            rows.Add(thisRow)
        Next

        ' The totals row is blank too and is appended last, so with totals on the same example
        ' yields three rows.
        If _showTotals Then
            Dim total As String() = New String(_headers.Count - 1) {}
            For rp = 0 To _headers.Count - 1
                total(rp) = My.Resources.UI_Strings.str_BlankCell
            Next
            rows.Add(total)
        End If
        Return rows.ToArray
    End Function

    ''' <summary>
    ''' Returns a message when the selected source is missing or empty, and Nothing otherwise,
    ''' including for contexts that match no case.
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
    ''' <summary>
    ''' Returns the field below, which no code in this class assigns.
    ''' </summary>
    Public Overrides ReadOnly Property Context As IReportItem.ItemContext
        Get
            Return _context
        End Get
    End Property

    Public Overrides ReadOnly Property tableName As String
        Get
            Return My.Resources.UI_Strings.str_Explosive_Table
        End Get
    End Property

    Public Overrides ReadOnly Property ItemName As String
        Get
            ' Differs from tableName so the item's name marks it as deprecated while the table
            ' title stays the same.
            Return My.Resources.UI_Strings.str_Explosive_Table_DEPRICATED
        End Get
    End Property
    Private _context As IReportItem.ItemContext
End Class
