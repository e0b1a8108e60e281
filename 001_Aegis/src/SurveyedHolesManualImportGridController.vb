' The controller holds the state behind a manual-import grid for surveyed holes: the row list, the
' entry type and lazily created display settings. It reports changes through PropertyChanged so
' bound views refresh. Changes inside the display settings are forwarded: a units change raises
' notices for the three unit flags, while digit, trailing-zero or error threshold changes raise
' ErrorThreshholdUpdated. The decimal-digit methods step the digit count within 0 to 15.
Imports System.ComponentModel
Imports CalteNor
Public Class SurveyedHolesManualImportGridController
    Implements INotifyPropertyChanged

#Region "INotifyPropertyChanged Implementation"
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Public Sub OnPropertyChanged(str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub
#End Region

#Region "Events"
    Public Event ErrorThreshholdUpdated(sender As Object, e As EventArgs)
    Public Sub OnErrorThreshholdUpdated()
        RaiseEvent ErrorThreshholdUpdated(Me, New EventArgs)
    End Sub

    Public Event ProjectUnitsUpdated()
    Public Sub OnProjectUnitsUpdated()
        RaiseEvent ProjectUnitsUpdated()
    End Sub
#End Region

    ''' <summary>
    ''' Collection of records
    ''' </summary>
    Public Property Rows As BindingList(Of BindingEntry)
        Get
            ' The list is created through the setter, so the first read of Rows also raises
            ' PropertyChanged for Rows.
            If _Rows Is Nothing Then
                Me.Rows = New BindingList(Of BindingEntry)
            End If
            Return _Rows
        End Get
        Set(value As BindingList(Of BindingEntry))
            ' Compares by reference, so assigning the list already held raises no notice.
            If value IsNot _Rows Then
                _Rows = value
                OnPropertyChanged(NameOf(Rows))
            End If
        End Set
    End Property
    ''' <summary>
    ''' Equals the name passed to OnPropertyChanged for Rows, so listeners can compare a
    ''' PropertyName against it.
    ''' </summary>
    Public Const PI_ROWS = "Rows"
    ''' <summary>
    ''' Determines Entry Type
    ''' </summary>
    Public Property EntryType As SurveyedHoles_ManualImportForm2.EntryType
        Set(value As SurveyedHoles_ManualImportForm2.EntryType)
            If value <> _EntryType Then
                _EntryType = value
                OnPropertyChanged(NameOf(EntryType))
            End If
        End Set
        Get
            Return _EntryType
        End Get
    End Property
    Public Const PI_ENTRY_TYPE = "EntryType"

#Region "Display Settings"
    Public ReadOnly Property DisplaySettings As SurveyedHolesManualImportGridSettings
        Get
            ' The field is set only here, so the nested handler is attached once, to the one
            ' settings object; the first read also raises PropertyChanged for DisplaySettings.
            If _DisplaySettings Is Nothing Then
                _DisplaySettings = New SurveyedHolesManualImportGridSettings()
                UUBase.Extensions.ObjectExtensions.AddNestedPropertyChangedHandlers(_DisplaySettings, AddressOf Display_Units_PropertyChanged)
                OnPropertyChanged(NameOf(DisplaySettings))
            End If
            Return _DisplaySettings
        End Get
    End Property
    Public Const PI_DISPLAY_SETTINGS = "DisplaySettings"
    Public ReadOnly Property isUnitsMetric As Boolean
        Get
            ' The three unit flags have no setter; their change notices come from
            ' Display_Units_PropertyChanged when Units changes.
            Return Me.DisplaySettings.Units = AwesomeGridEnumerations.GridUnits.Metric
        End Get
    End Property
    Public Const PI_IS_UNITS_METRIC = "isUnitsMetric"

    Public ReadOnly Property isUnitsImperial As Boolean
        Get
            Return Me.DisplaySettings.Units = AwesomeGridEnumerations.GridUnits.Imperial
        End Get
    End Property
    Public Const PI_IS_UNITS_IMPERIAL = "isUnitsImperial"

    Public ReadOnly Property isUnitsProject As Boolean
        Get
            Return Me.DisplaySettings.Units = AwesomeGridEnumerations.GridUnits.Project
        End Get
    End Property
    Public Const PI_IS_UNITS_PROJECT = "isUnitsProject"
#End Region

    Private _Rows As BindingList(Of BindingEntry)
    Private _DisplaySettings As SurveyedHolesManualImportGridSettings
    Private _EntryType As SurveyedHoles_ManualImportForm2.EntryType

    Private Sub Display_Units_PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        Select Case e.PropertyName
            ' A single Units change invalidates all three flags at once, so each one is
            ' re-announced.
            Case NameOf(DisplaySettings.Units)
                Me.OnPropertyChanged(NameOf(isUnitsMetric))
                Me.OnPropertyChanged(NameOf(isUnitsImperial))
                Me.OnPropertyChanged(NameOf(isUnitsProject))
                Return
            ' These settings affect how values are formatted or flagged, so listeners are told to
            ' re-evaluate error highlighting.
            Case NameOf(DisplaySettings.NumDecimalDigits),
                    NameOf(DisplaySettings.ShowTrailingZeros),
                    NameOf(DisplaySettings.ErrorThresholdSettings)
                Me.OnErrorThreshholdUpdated()
                Return
            Case Else
                Return
        End Select
    End Sub

#Region "Logic"
    Public Sub DecreaseDecimalDigits()
        ' Floor of 0: at 0 a call does nothing.
        If DisplaySettings.NumDecimalDigits > 0 Then
            DisplaySettings.NumDecimalDigits -= 1
        End If
    End Sub

    Public Sub IncreaseDecimalDigits()
        ' Cap of 15: at 14 one call gives 15, and further calls leave it at 15.
        If DisplaySettings.NumDecimalDigits < 15 Then
            DisplaySettings.NumDecimalDigits += 1
        End If
    End Sub
#End Region

End Class
