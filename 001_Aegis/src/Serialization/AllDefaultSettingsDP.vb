' Converts display and behavior settings objects to and from plain data-package classes with
' public properties, and back again. Each package class pairs a GetDataPackage that copies values
' out of a live settings object with a LoadFromDataPackage that builds a new settings object from
' a package. Each class also has a GetAcceptableTypeNames that returns its own type name. Nested
' settings are handed to their own package classes, so AllDefaultSettingsDP is composed of
' ringset, project and report packages. Every loader returns Nothing for a Nothing package, and
' some substitute defaults for absent or undeclared stored values.
Imports Aegis.Settings.NewProjectSettings.RingSetLevelDisplaySettings.RingView.ToeGlyphPositions
Imports Aegis.Settings.NewProjectSettings.RingSetLevelDisplaySettings.RingView.RemoteDrilling

Namespace Serialization
    Partial Public Class RingViewRemoteDrillingDisplaySettingsDP

        ''' <summary>An empty package, for the serializer.</summary>
        Public Sub New()
        End Sub

        ''' <summary>A package holding the values of the given settings; Nothing gives an empty package.</summary>
        Public Sub New(p As RingViewRemoteDrillingDisplaySettings)
            ' Returning early leaves every property at its default: False for the flags, zero for
            ' MarkerSize, and Nothing for MarkerLineStyle and DrillingBoundaries.
            If p Is Nothing Then Return
            ShowBoundaries = p.ShowBoundaries
            ShowMarkers = p.ShowMarkers
            MarkerLineStyle = UUBase.Serialization.LineStyle2DP.GetDataPackage(p.MarkerLineStyle)
            MarkerSize = p.MarkerSize
            ' A new list is filled with a package for each boundary, in the same order as the
            ' settings' own collection, so the package holds only package types.
            DrillingBoundaries = New List(Of RemoteDrillingBoundaryDisplaySettingsDP)
            For Each b In p.DrillingBoundaries
                DrillingBoundaries.Add(RemoteDrillingBoundaryDisplaySettingsDP.GetDataPackage(b))
            Next
        End Sub
        Public Property ShowMarkers As Boolean
        Public Property MarkerLineStyle As UUBase.Serialization.LineStyle2DP
        Public Property ShowBoundaries As Boolean
        Public Property MarkerSize As Integer
        Public Property DrillingBoundaries As List(Of RemoteDrillingBoundaryDisplaySettingsDP)

        ''' <summary>
        ''' Delegates to the constructor, so a Nothing argument yields an empty package rather than
        ''' Nothing.
        ''' </summary>
        Public Shared Function GetDataPackage(item As RingViewRemoteDrillingDisplaySettings) As RingViewRemoteDrillingDisplaySettingsDP
            Return New RingViewRemoteDrillingDisplaySettingsDP(item)
        End Function

        Public Shared Function LoadFromDataPackage(dp As RingViewRemoteDrillingDisplaySettingsDP) As RingViewRemoteDrillingDisplaySettings
            If dp Is Nothing Then
                Return Nothing
            End If
            ' The line style and each boundary go back through their own package classes; the
            ' scalar flags and MarkerSize are copied as stored.
            Dim result As New RingViewRemoteDrillingDisplaySettings
            With result
                .ShowBoundaries = dp.ShowBoundaries
                .ShowMarkers = dp.ShowMarkers
                .MarkerLineStyle = UUBase.Serialization.LineStyle2DP.LoadFromDataPackage(dp.MarkerLineStyle)
                .MarkerSize = dp.MarkerSize
                ' This local list is distinct from .DrillingBoundaries inside the With block; it
                ' is filled in package order and then assigned to the result in a single step.
                Dim DrillingBoundaries As New List(Of RemoteDrillingBoundaryDisplaySettings)
                For Each Boundary In dp.DrillingBoundaries
                    DrillingBoundaries.Add(RemoteDrillingBoundaryDisplaySettingsDP.LoadFromDataPackage(Boundary))
                Next
                .DrillingBoundaries = DrillingBoundaries
            End With
            Return result
        End Function

        ''' <summary>
        ''' Type.ToString gives the namespace-qualified name, returned as a one-element array.
        ''' </summary>
        Public Shared Function GetAcceptableTypeNames() As String()
            Return {GetType(RingViewRemoteDrillingDisplaySettingsDP).ToString}
        End Function

    End Class

    Partial Public Class RingGlyphDisplaySettingsDP

        ''' <summary>An empty package, for the serializer.</summary>
        Public Sub New()
        End Sub

        ''' <summary>A package holding the values of the given settings; Nothing gives an empty package.</summary>
        Public Sub New(p As RingGlyphDisplaySettings)
            If p Is Nothing Then Return
            ' The position is carried as a plain Integer; it is only checked against the enum when
            ' loading.
            ToeGlyphPosition = p.ToeGlyphPosition
        End Sub
        Public Property ToeGlyphPosition As Integer

        Public Shared Function GetDataPackage(item As RingGlyphDisplaySettings) As RingGlyphDisplaySettingsDP
            Return New RingGlyphDisplaySettingsDP(item)
        End Function

        Public Shared Function LoadFromDataPackage(dp As RingGlyphDisplaySettingsDP) As RingGlyphDisplaySettings
            If dp Is Nothing Then
                Return Nothing
            End If
            Dim result As New RingGlyphDisplaySettings
            With result
                ' Enum.IsDefined on an Integer tests whether the number equals a declared member's
                ' value. For example, a stored 7 that matches no member falls back to Offset,
                ' while any declared value is kept unchanged.
                .ToeGlyphPosition = If([Enum].IsDefined(GetType(RingGlyphDisplaySettings.ToeGlyphPositions), dp.ToeGlyphPosition), dp.ToeGlyphPosition, RingGlyphDisplaySettings.ToeGlyphPositions.Offset)
            End With
            Return result
        End Function

        Public Shared Function GetAcceptableTypeNames() As String()
            Return {GetType(RingGlyphDisplaySettingsDP).ToString}
        End Function

    End Class

    ''' <summary>
    ''' Bundles the ringset, project and report defaults, each converted by its own package type.
    ''' </summary>
    Public Class AllDefaultSettingsDP
        Public Property Ringset As RingSetDisplaySettingsDP
        Public Property Project As ProjectDisplaySettingsDP
        Public Property Reports As DefaultReportSettingsDP

        ''' <summary>
        ''' Reads p.Ringset, p.Project and p.Reports directly, so p must not be Nothing. Unlike the
        ''' constructor-based packages above, there is no empty-package fallback here.
        ''' </summary>
        Public Shared Function GetDataPackage(p As AllDefaultSettings) As AllDefaultSettingsDP
            Dim result As New AllDefaultSettingsDP With {
            .Ringset = RingSetDisplaySettingsDP.GetDataPackage(p.Ringset),
            .Project = ProjectDisplaySettingsDP.GetDataPackage(p.Project),
            .Reports = DefaultReportSettingsDP.GetDataPackage(p.Reports)
        }
            Return result
        End Function

        Public Shared Function LoadFromDataPackage(dataPackage As AllDefaultSettingsDP) As AllDefaultSettings
            If dataPackage Is Nothing Then
                Return Nothing
            End If
            ' The three parts are loaded independently through their own loaders. Whatever each
            ' loader returns for its part is stored as is.
            Dim result As New AllDefaultSettings With {
                .Ringset = RingSetDisplaySettingsDP.LoadFromDataPackage(dataPackage.Ringset),
                .Project = ProjectDisplaySettingsDP.LoadFromDataPackage(dataPackage.Project),
                .Reports = DefaultReportSettingsDP.LoadFromDataPackage(dataPackage.Reports)
            }
            Return result
        End Function
        Public Shared Function GetAcceptableTypeNames() As String()
            Return {GetType(AllDefaultSettingsDP).ToString}
        End Function
    End Class


    Public Class DefaultReportSettingsDP
        Public Property RingViewItemDisplaySettings As RingViewItemDisplaySettingsDP
        Public Property ReportSettings As ReportSettingsDP

        ''' <summary>
        ''' p must not be Nothing, because both nested properties are read from it before any check.
        ''' </summary>
        Public Shared Function GetDataPackage(p As DefaultReportSettings) As DefaultReportSettingsDP
            Dim z = New DefaultReportSettingsDP() With {
            .ReportSettings = ReportSettingsDP.GetDataPackage(p.ReportSettings),
            .RingViewItemDisplaySettings = RingViewItemDisplaySettingsDP.GetDataPackage(p.RingViewItemDisplaySettings)
        }
            Return z
        End Function

        Public Shared Function LoadFromDataPackage(dataPackage As DefaultReportSettingsDP) As DefaultReportSettings
            If dataPackage Is Nothing Then
                Return Nothing
            End If
            ' The loaded values are passed to Load on objects the new DefaultReportSettings
            ' already holds, instead of being assigned. This relies on its constructor creating
            ' ReportSettings and RingViewItemDisplaySettings.
            Dim result As New DefaultReportSettings
            result.ReportSettings.Load(ReportSettingsDP.LoadFromDataPackage(dataPackage.ReportSettings))
            result.RingViewItemDisplaySettings.Load(RingViewItemDisplaySettingsDP.LoadFromDataPackage(dataPackage.RingViewItemDisplaySettings, Nothing))
            Return result
        End Function

        Public Shared Function GetAcceptableTypeNames() As String()
            Return {GetType(DefaultReportSettingsDP).ToString}
        End Function

    End Class


    Public Class AutomaticBehaviorSettingsDP

        ''' <summary>
        ''' States if and when we will automatically start the Prime Board Holes sequence
        ''' </summary>
        Public Property AutoRePrimeCharges() As Boolean?
        ''' <summary>
        ''' States if and when we will automatically start the Load Holes w/ Explosives sequence
        ''' </summary>
        Public Property AutoReloadHoles() As Boolean
        Public Property AutoReDrillRings() As Boolean
        ''' <summary>
        ''' Creates a data package for the specified AutomaticBehaviorSettings object
        ''' </summary>
        Public Shared Function GetDataPackage(p As AutomaticBehaviorSettings) As AutomaticBehaviorSettingsDP
            ' p must not be Nothing; the three flags are copied straight across.
            Return New AutomaticBehaviorSettingsDP() With {
                .AutoRePrimeCharges = p.AutoRePrimeCharges,
                .AutoReloadHoles = p.AutoReloadHoles,
                .AutoReDrillRings = p.AutoReDrillRings
            }
        End Function

        ''' <summary>
        ''' Loads an AutomaticBehaviorSettings from the given data package
        ''' </summary>
        Public Shared Function LoadFromDataPackage(dataPackage As AutomaticBehaviorSettingsDP) As AutomaticBehaviorSettings
            If dataPackage Is Nothing Then
                Return Nothing
            End If
            Dim result As New AutomaticBehaviorSettings With {
                .AutoRePrimeCharges = If(dataPackage.AutoRePrimeCharges.HasValue, dataPackage.AutoRePrimeCharges.Value, True),
                .AutoReloadHoles = dataPackage.AutoReloadHoles,
                .AutoReDrillRings = dataPackage.AutoReDrillRings
            }
            Return result
        End Function
        ''' <summary>
        ''' Returns a one-element array with the namespace-qualified name of this package type,
        ''' matching the pattern of the other package classes.
        ''' </summary>
        Public Shared Function GetAcceptableTypeNames() As String()
            Return {GetType(AutomaticBehaviorSettingsDP).ToString}
        End Function
    End Class

End Namespace
