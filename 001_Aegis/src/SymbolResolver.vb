Imports System.Text.RegularExpressions

''' <summary>
''' The symbols a report text or table cell may hold, written in braces: {Project}, {Scenario},
''' {RingSet}, {Ring}, {Blast} (the name of the item the report is about), {Page}, {PageCount},
''' {Date}. ParsedText (or Process) gives the text with each symbol replaced by its value; a
''' symbol whose item is not set stays as written. The context is the most specific item the
''' symbols name (a ring before a ring set or a blast, these before a scenario, before the project),
''' so the report hands the item the right objects.
''' </summary>
Public Class SymbolResolver

    Private Shared ReadOnly SymbolPattern As New Regex("\{(Project|Scenario|RingSet|Ring|Blast|Page|PageCount|Date)\}", RegexOptions.IgnoreCase)

    Private ReadOnly _keepContext As Boolean
    Private _text As String
    Private _context As IReportItem.ItemContext

    ''' <summary>
    ''' A resolver; with keepContext set, the context keeps the most specific of the texts it has
    ''' resolved until ResetContext, else it follows Text alone.
    ''' </summary>
    Public Sub New(keepContext As Boolean)
        _keepContext = keepContext
    End Sub

    Public Property Project As Project
    Public Property Scenario As Scenario
    Public Property RingSet As RingSet
    Public Property RingEntity As RingEntity
    Public Property Blast As Blast
    Public Property Page As Integer
    Public Property PageCount As Integer
    Public Property PageReference As ReportPage

    ''' <summary>The text as written, symbols included.</summary>
    Public Property Text As String
        Get
            Return _text
        End Get
        Set(value As String)
            _text = value
            If Not _keepContext Then _context = IReportItem.ItemContext.None
            Narrow(value)
        End Set
    End Property

    Public ReadOnly Property Context As IReportItem.ItemContext
        Get
            Return _context
        End Get
    End Property

    ''' <summary>The text with its symbols replaced.</summary>
    Public ReadOnly Property ParsedText As String
        Get
            Return Resolve(_text)
        End Get
    End Property

    ''' <summary>The text with its symbols replaced; the context takes in the symbols it names.</summary>
    Public Function Process(text As String) As String
        Narrow(text)
        Return Resolve(text)
    End Function

    Public Sub ResetContext()
        _context = IReportItem.ItemContext.None
    End Sub

    Private Sub Narrow(text As String)
        If String.IsNullOrEmpty(text) Then Return
        For Each m As Match In SymbolPattern.Matches(text)
            Dim symbolContext = ContextOf(m.Groups(1).Value)
            If Rank(symbolContext) > Rank(_context) Then _context = symbolContext
        Next
    End Sub

    Private Shared Function ContextOf(symbol As String) As IReportItem.ItemContext
        Select Case symbol.ToLowerInvariant()
            Case "project" : Return IReportItem.ItemContext.Project
            Case "scenario" : Return IReportItem.ItemContext.Scenario
            Case "ringset" : Return IReportItem.ItemContext.RingSet
            Case "blast" : Return IReportItem.ItemContext.Blast
            Case "ring" : Return IReportItem.ItemContext.Ring
            Case Else : Return IReportItem.ItemContext.None
        End Select
    End Function

    ''' <summary>How specific a context is (the order the report page narrows its own context in).</summary>
    Private Shared Function Rank(context As IReportItem.ItemContext) As Integer
        Select Case context
            Case IReportItem.ItemContext.Project : Return 1
            Case IReportItem.ItemContext.Scenario : Return 2
            Case IReportItem.ItemContext.RingSet, IReportItem.ItemContext.Blast : Return 3
            Case IReportItem.ItemContext.Slot : Return 4
            Case IReportItem.ItemContext.Ring : Return 5
            Case Else : Return 0
        End Select
    End Function

    Private Function Resolve(text As String) As String
        If String.IsNullOrEmpty(text) Then Return text
        Return SymbolPattern.Replace(text, Function(m)
                                               Dim value As String = Nothing
                                               Select Case m.Groups(1).Value.ToLowerInvariant()
                                                   Case "project" : value = Project?.Header?.Id
                                                   Case "scenario" : value = Scenario?.ID
                                                   Case "ringset" : value = RingSet?.ID
                                                   Case "ring" : value = RingEntity?.Id
                                                   Case "blast" : value = Blast?.Id
                                                   Case "page" : If Page > 0 Then value = Page.ToString()
                                                   Case "pagecount" : If PageCount > 0 Then value = PageCount.ToString()
                                                   Case "date" : value = Date.Today.ToShortDateString()
                                               End Select
                                               Return If(value, m.Value)
                                           End Function)
    End Function

End Class
