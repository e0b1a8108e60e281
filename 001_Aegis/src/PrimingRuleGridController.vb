' Holds the state behind a grid of priming rules: primer and detonator lists, display settings and
' an observable rule collection, with PropertyChanged raised when one of these is replaced. It
' watches the rule collection. Edits to a rule raise RulesUpdated, and a change of measurement
' type also resets that rule's unit. Structural changes raise RebindGridRequired. Rules and
' display settings are saved to and loaded from JSON, and each load records a baseline that
' CheckRulesChanged or CheckSettingsChanged compares against, so loading must come before those
' checks. Labels of the form "name [id]" are resolved back to primer or detonator objects, and
' SortRowData toggles a per-column sort direction kept in the display settings.
Option Strict On

Imports UUBase.Common.Core
Imports System.ComponentModel
Imports System.Collections.Specialized
Imports CalteNor
Imports UUBase
Imports UUBase.Common.Severity
Imports Newtonsoft.Json.Bson
Imports UUBase.Common.Math
Imports DevExpress.XtraEditors
Imports Svg

Public Class PrimingRuleGridController

    Implements INotifyPropertyChanged

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Raised after every property change on any rule in the current collection, whatever the
    ''' property, so listeners can refresh values without rebuilding rows.
    ''' </summary>
    Public Event RulesUpdated()
    ''' <summary>
    ''' Raised for every CollectionChanged of the current Rules collection, meaning grid rows must
    ''' be rebound.
    ''' </summary>
    Public Event RebindGridRequired()

    Public Sub OnPropertyChanged(str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub

    ''' <summary>
    ''' Each PI_ constant is the property name passed to PropertyChanged. Unlike the other setters,
    ''' IsProjectMetric raises the notification even when the value is unchanged.
    ''' </summary>
    Public Const PI_IS_PROJECT_METRIC As String = "IsProjectMetric"
    Private _p_ismetric As Boolean
    Public Property IsProjectMetric As Boolean
        Get
            Return _p_ismetric
        End Get
        Set(value As Boolean)
            _p_ismetric = value
            OnPropertyChanged(PI_IS_PROJECT_METRIC)
        End Set
    End Property

    Public Const PI_PRIMERS As String = "Primers"
    Private _primers As List(Of Primer)

    ''' <summary>
    ''' Compared by reference, so a notification is raised only when a different list instance is
    ''' assigned; changes made inside the same list are not announced.
    ''' </summary>
    Public Property Primers As List(Of Primer)
        Get
            Return _primers
        End Get
        Set(value As List(Of Primer))
            If value IsNot _primers Then
                _primers = value
                OnPropertyChanged(PI_PRIMERS)
            End If
        End Set
    End Property
    Public Const PI_DETONATORS As String = "Detonators"
    Private _detonators As List(Of Detonator)
    Public Property Detonators As List(Of Detonator)
        Get
            Return _detonators
        End Get
        Set(value As List(Of Detonator))
            If value IsNot _detonators Then
                _detonators = value
                OnPropertyChanged(PI_DETONATORS)
            End If
        End Set
    End Property
    Public Const PI_DISPLAY_SETTINGS As String = "DisplaySettings"
    Private _dp_display_settings As PrimingRuleGridDisplaySettings
    Public Property DisplaySettings As PrimingRuleGridDisplaySettings
        Get
            Return _dp_display_settings
        End Get
        Set(value As PrimingRuleGridDisplaySettings)
            If value IsNot _dp_display_settings Then
                _dp_display_settings = value
                OnPropertyChanged(PI_DISPLAY_SETTINGS)
            End If
        End Set
    End Property
    Public Const PI_RULES As String = "Rules"
    Private _rules As UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of PrimingRule)
    Public Property Rules As UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of PrimingRule)
        Get
            Return _rules
        End Get
        Set(value As UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of PrimingRule))
            ' Handlers move from the old collection to the new one, so a discarded collection can
            ' no longer raise RulesUpdated or RebindGridRequired here and the new one is not left
            ' unwatched.
            If value IsNot _rules Then
                If _rules IsNot Nothing Then
                    RemoveHandler _rules.ElementPropertyChanged, AddressOf _Rules_OnObservableElementPropertyChanged
                    RemoveHandler _rules.CollectionChanged, AddressOf _Rules_OnObservableCollectionChanged
                End If
                _rules = value
                If _rules IsNot Nothing Then
                    AddHandler _rules.ElementPropertyChanged, AddressOf _Rules_OnObservableElementPropertyChanged
                    AddHandler _rules.CollectionChanged, AddressOf _Rules_OnObservableCollectionChanged
                End If
                OnPropertyChanged(PI_RULES)
            End If
        End Set
    End Property

    ''' <summary>
    ''' When a rule's measurement type changes, its unit is reset to suit the new type. For
    ''' non-categorical rules the unit depends on IsProjectMetric and DisplaySettings, which must
    ''' already be set.
    ''' </summary>
    Private Sub _Rules_OnObservableElementPropertyChanged(sender As Object,
                                                          e As UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of PrimingRule).ElementPropertyChangedEventArgs)
        If e.PropertyName = PrimingRule.PI_MEASUREMENT_TYPE Then
            Dim element = e.Element
            If element IsNot Nothing Then
                If element.MeasurementType = PrimingRule.MeasurementTypes.Categorical Then
                    element.Unit = UUBase.Common.Math.Units.Percent.Unit.Percent
                Else
                    ' AndAlso binds tighter than OrElse, so meters are chosen when the grid shows
                    ' metric units, or when it shows project units and the project is metric. For
                    ' example, Units = Project with IsProjectMetric False gives feet.
                    element.Unit = If(IsProjectMetric AndAlso DisplaySettings.Units = AwesomeGridEnumerations.GridUnits.Project OrElse
                                          DisplaySettings.Units = AwesomeGridEnumerations.GridUnits.Metric,
                                      UUBase.Common.Math.Units.Length.Unit.Meter,
                                      UUBase.Common.Math.Units.Length.Unit.Feet)
                End If
            End If
        End If

        RaiseEvent RulesUpdated()
    End Sub

    Private Sub _Rules_OnObservableCollectionChanged(sender As Object,
                                                     e As NotifyCollectionChangedEventArgs)
        RaiseEvent RebindGridRequired()
    End Sub

    ''' <summary>
    ''' Each call on a column flips its direction. The first call on a column records Descending,
    ''' the next records Ascending, and so on. The comparer is given True only for Ascending.
    ''' Nothing happens when DisplaySettings is Nothing.
    ''' </summary>
    Public Sub SortRowData(prop_name As String)
        If DisplaySettings IsNot Nothing Then
            If DisplaySettings.ColumnSortDictionary Is Nothing Then
                DisplaySettings.ColumnSortDictionary = New Dictionary(Of String, DevComponents.DotNetBar.SuperGrid.SortDirection)
            End If

            If DisplaySettings.ColumnSortDictionary.ContainsKey(prop_name) Then
                DisplaySettings.ColumnSortDictionary(prop_name) = If(DisplaySettings.ColumnSortDictionary(prop_name) = DevComponents.DotNetBar.SuperGrid.SortDirection.Ascending,
                                                                                DevComponents.DotNetBar.SuperGrid.SortDirection.Descending,
                                                                                DevComponents.DotNetBar.SuperGrid.SortDirection.Ascending)
            Else
                DisplaySettings.ColumnSortDictionary.Add(prop_name, DevComponents.DotNetBar.SuperGrid.SortDirection.Descending)
            End If

            Dim comparer = New UUBase.Common.Core.PrimingRuleComparer(If(DisplaySettings.ColumnSortDictionary(prop_name) = DevComponents.DotNetBar.SuperGrid.SortDirection.Ascending, True, False), prop_name)
            Rules.Sort(comparer)

        End If

    End Sub

    ''' <summary>
    ''' Matches by reference rather than equality and removes only the first occurrence; the removal
    ''' changes the collection, which leads to a rebind request.
    ''' </summary>
    Public Sub DeleteRule(rule As PrimingRule)

        If rule Is Nothing Then Return

        For i As Integer = 0 To Rules.Count - 1
            If rule Is Rules(i) Then
                Rules.RemoveAt(i)
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Returns Nothing for blank text, a misplaced or missing bracket pair, a non-integer id, an
    ''' empty primer list or no match; pr stays Nothing when parsing fails.
    ''' </summary>
    Public Function GetPrimer(id As String) As Primer

        Dim pl_str = id.TrimEnd(" "c)
        If String.IsNullOrWhiteSpace(pl_str) Then Return Nothing

        Dim openBracket As Integer = pl_str.LastIndexOf("["c)
        Dim closeBracket As Integer = pl_str.LastIndexOf("]"c)

        Dim pr As Primer
        Dim pr_n As String
        Dim pr_id As Integer

        ' The label is parsed as "name [id]" using the last bracket pair. The name ends one
        ' character before "[", which drops the separating space. For example, "Cap A [12]"
        ' gives openBracket = 6 and closeBracket = 9, so the name is "Cap A" and the id is 12. Both the name
        ' and the number must match.
        If openBracket > 0 AndAlso closeBracket >= 0 AndAlso openBracket <> closeBracket AndAlso openBracket <= closeBracket Then
            pr_n = pl_str.Substring(0, openBracket - 1)
            If Integer.TryParse(pl_str.Substring(openBracket + 1, closeBracket - openBracket - 1), pr_id) Then
                If Primers Is Nothing OrElse Primers.Count = 0 Then Return Nothing

                'now, find this instance
                pr = Primers.FirstOrDefault(Function(p) String.Equals(p.ID, pr_n) AndAlso pr_id = p.PrimerID)

            End If
        End If

        Return pr
    End Function

    ''' <summary>
    ''' Parses the label the same way as GetPrimer but returns early. Because the name is cut one
    ''' character before "[", "Det B [3]" gives "[" at 6, "]" at 8, name "Det B" and id 3, while
    ''' "Det B[3]" gives the name "Det " and finds nothing.
    ''' </summary>
    Public Function GetDetonator(id As String) As Detonator

        Dim pl_str = id.TrimEnd(" "c)
        If String.IsNullOrWhiteSpace(pl_str) Then Return Nothing

        Dim openBracket As Integer = pl_str.LastIndexOf("["c)
        Dim closeBracket As Integer = pl_str.LastIndexOf("]"c)

        ' A "[" at index 0 is rejected because it leaves no room for a name and a separator.
        ' Adjacent brackets give an empty id string, which TryParse below rejects.
        If openBracket <= 0 OrElse closeBracket < 0 OrElse openBracket = closeBracket OrElse openBracket > closeBracket Then Return Nothing

        Dim dn_n As String = pl_str.Substring(0, openBracket - 1)

        Dim dn_id As Integer
        If Not Integer.TryParse(pl_str.Substring(openBracket + 1, closeBracket - openBracket - 1), dn_id) Then Return Nothing

        If Detonators Is Nothing OrElse Detonators.Count = 0 Then Return Nothing

        'now, find this instance
        Dim detonator As Detonator = Detonators.FirstOrDefault(Function(d) String.Equals(d.ID, dn_n) AndAlso dn_id = d.DetonatorID)

        Return detonator

    End Function


    ''' <summary>
    ''' Serializes a data package built from the current settings, which is the format
    ''' SetDisplaySettingsFromJson reads back.
    ''' </summary>
    Public Function GetJSONFromDisplaySettings() As String
        Return UUBase.Common.Serialization.JSONHelper.Serialize(Of Serialization.PrimingRuleGridDisplaySettingsDP)(Serialization.PrimingRuleGridDisplaySettingsDP.GetDataPackage(DisplaySettings),
                                                                                  UUBase.Common.Serialization.JSONHelper.DefaultJSONSerializationSettingsDefaultAndNullValues)
    End Function
    ''' <summary>
    ''' Null or empty text gives default settings. In either case a clone becomes the baseline for
    ''' CheckSettingsChanged, so this must run before that check.
    ''' </summary>
    Public Sub SetDisplaySettingsFromJson(settings_str As String)
        If String.IsNullOrEmpty(settings_str) Then
            DisplaySettings = New PrimingRuleGridDisplaySettings
        Else
            DisplaySettings = Serialization.PrimingRuleGridDisplaySettingsDP.LoadFromDataPackage(UUBase.Common.Serialization.JSONHelper.Deserialize(Of Serialization.PrimingRuleGridDisplaySettingsDP)(settings_str))
        End If

        _m_snap_settings = DisplaySettings.Clone
    End Sub

    Private _m_snap_settings As PrimingRuleGridDisplaySettings

    ''' <summary>
    ''' True when the current settings differ from the baseline under
    ''' PrimingRuleGridDisplaySettings.Equals.
    ''' </summary>
    Public Function CheckSettingsChanged() As Boolean
        Return Not _m_snap_settings.Equals(DisplaySettings)
    End Function

    Private _m_snap_rules As PrimingRuleList

    ''' <summary>
    ''' Wraps the current rules in a new PrimingRuleList and compares it with the baseline from
    ''' SetRulesFromJson, so the result rests on PrimingRuleList.Equals.
    ''' </summary>
    Public Function CheckRulesChanged() As Boolean
        Return Not _m_snap_rules.Equals(New PrimingRuleList(Rules.ToList))
    End Function
    Public Function GetJSONFromRules() As String
        Return UUBase.Common.Serialization.JSONHelper.Serialize(Of UUBase.Serialization.PrimingRuleListDP)(UUBase.Serialization.PrimingRuleListDP.GetDataPackage(New PrimingRuleList(Rules.ToList)),
                                          UUBase.Common.Serialization.JSONHelper.DefaultJSONSerializationSettingsDefaultAndNullValues)
    End Function
    ''' <summary>
    ''' Assigning a fresh collection through Rules moves the event handlers and raises
    ''' PropertyChanged before any rule is added. Empty input gives an empty collection and an empty
    ''' baseline.
    ''' </summary>
    Public Sub SetRulesFromJson(rules_str As String)
        If String.IsNullOrEmpty(rules_str) Then
            Rules = New UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of PrimingRule)
            _m_snap_rules = New PrimingRuleList(New List(Of PrimingRule))
            Return
        End If
        Dim rules_l = UUBase.Serialization.PrimingRuleListDP.LoadFromDataPackage(UUBase.Common.Serialization.JSONHelper.Deserialize(Of UUBase.Serialization.PrimingRuleListDP)(rules_str))
        Rules = New UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of PrimingRule)
        Rules.AddRange(rules_l.Rules)

        ' The baseline for CheckRulesChanged is a Clone of the loaded list, taken after the rules
        ' have been added to the grid's collection.
        _m_snap_rules = rules_l.Clone
    End Sub

End Class
