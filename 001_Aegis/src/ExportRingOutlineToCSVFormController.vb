' Holds the settings of the ring-outline CSV export dialog and checks them: the scenario, the
' units, the decimal digits, the selected rings and the target file. Setters for units, rings,
' file name and path skip unchanged values and raise PropertyChanged. The ring, file name and path
' setters first rerun UpdateErrorMesage, which writes CurrentErrorMessage and so raises its own
' change. Reading CurrentErrorMessage also reruns the checks, so a read can raise PropertyChanged.
' Scenario and the outline settings object are fixed by the constructor.
Imports System.ComponentModel
Imports IREDES.Core
Imports IREDES.Serialization
Imports calmeZo
Imports calmeZo.Aegis.UI
Imports UUBase.Utilities
Imports UUBase.Utilities.Json

''' <summary>
''' Controller class for the "Export ring outline to CSV" dialog
''' </summary>
Public Class ExportRingOutlineToCSVFormController
  Implements System.ComponentModel.INotifyPropertyChanged

#Region "Prop changed"

  Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

  Public Sub OnPropertyChanged(str As String)
    RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
  End Sub

#End Region

  ' contains the outline display settings
  Private mRingOutlineDisplaySettings As RingOutlineOverlayDisplaySettings

  ''' <summary>The export of the scenario's ring outlines, with fresh outline settings, in the units given.</summary>
  Public Sub New(scenario As Scenario, units As UUBase.Common.Enumerations.UnitEnumerations.DisplayUnitType)
    _Scenario = scenario
    mUnits = units
    ' Each controller gets its own new settings object, and RingOutlineDisplaySettings always
    ' returns that same instance.
    mRingOutlineDisplaySettings = New RingOutlineOverlayDisplaySettings()
  End Sub

  Public Property NumDecimalDigits As Integer


#Region "Units"

  Private mbUnit_cms As Boolean
  Private mDisplayFtUnit As Boolean
  Public Const PI_UNITS As String = NameOf(Units)
  Private mUnits As UUBase.Common.Enumerations.UnitEnumerations.DisplayUnitType
  Public Property Units As UUBase.Common.Enumerations.UnitEnumerations.DisplayUnitType
    Get
      Return mUnits
    End Get
    Set(ByVal value As UUBase.Common.Enumerations.UnitEnumerations.DisplayUnitType)
      If (mUnits = value) Then
        Return
      End If

      mUnits = value
      OnPropertyChanged(PI_UNITS)
    End Set
  End Property

  Public ReadOnly Property Metric As Boolean
    Get

      ' Meters gives True and Centimeters keeps the value cached from the last read (False at
      ' first). Any other unit gives False, unless mDisplayFtUnit is True and the unit is
      ' Imperial, which gives True. For example, Imperial with mDisplayFtUnit False reads as
      ' False.
      mbUnit_cms = If(Not mDisplayFtUnit OrElse Me.Units <> UUBase.Common.Enumerations.UnitEnumerations.DisplayUnitType.Imperial, If(Me.Units = UUBase.Common.Enumerations.UnitEnumerations.DisplayUnitType.Meters, True, If(Me.Units = UUBase.Common.Enumerations.UnitEnumerations.DisplayUnitType.Centimeters, mbUnit_cms, False)), True)
      Return mbUnit_cms
    End Get
  End Property
#End Region

  Public ReadOnly Property Scenario As Scenario


  ''' <summary>
  '''  Get the outline display settings 
  '''</summary>
  ''' <returns></returns>
  Public ReadOnly Property RingOutlineDisplaySettings() As RingOutlineOverlayDisplaySettings
    Get
      Return mRingOutlineDisplaySettings

    End Get
  End Property



#Region "SelectedRings"
  Private mSelectedRings As List(Of RingEntity)
  Public Event RingsSelected(ByVal sender As Object, ByVal e As EventArgs)
  Public Const PI_SELECTEDRINGS As String = NameOf(SelectedRings)

  Public Property SelectedRings As List(Of RingEntity)
    Get
      Return mSelectedRings
    End Get

    Set(ByVal value As List(Of RingEntity))
      ' This is a reference comparison, so a list changed in place and assigned again raises
      ' neither notification nor RingsSelected.
      If value Is mSelectedRings Then Return
      mSelectedRings = value
      OnPropertyChanged(NameOf(SelectedRings))

      ' The rings count towards validity, so the message is refreshed before the RingsSelected
      ' event that follows.
      UpdateErrorMesage()

      RaiseEvent RingsSelected(Me, New EventArgs)
    End Set
  End Property

  Public ReadOnly Property RingsAreSelected As Boolean
    Get
      Return SelectedRings IsNot Nothing AndAlso SelectedRings.Count > 0
    End Get
  End Property


#End Region


#Region "Error messages"
  Private mErrorMessage As String

  Public Const PI_CURRENT_ERROR_MESSAGE As String = NameOf(CurrentErrorMessage)
  Public Property CurrentErrorMessage As String
    Get
      ' Validation reruns on each read, so the message always matches the current file name and
      ' rings.
      UpdateErrorMesage()
      Return mErrorMessage
    End Get
    Set(str As String)
      ' Listeners that read the message back from its change event set the same value again, and
      ' this early return stops that from looping.
      If (String.Equals(mErrorMessage, str)) Then
        Return
      End If

      mErrorMessage = str
      OnPropertyChanged(PI_CURRENT_ERROR_MESSAGE)
    End Set
  End Property

#End Region

#Region "Folder/file"

  Public Const PI_FILE_NAME = NameOf(FileName)
  Private mFileName As String
  Public Property FileName As String
    Get
      Return mFileName
    End Get
    Set(value As String)
      ' String.Equals is ordinal and case-sensitive, and two Nothing values count as equal.
      If String.Equals(mFileName, value) Then Return

      mFileName = value

      UpdateErrorMesage()

      OnPropertyChanged(NameOf(FileName))
    End Set
  End Property

  Public Const PI_FILE_PATH As String = NameOf(FilePath)
  Private mFilePath As String
  Public Property FilePath As String
    Get
      Return mFilePath
    End Get
    Set(value As String)
      If String.Equals(mFilePath, value) Then Return
      mFilePath = value

      UpdateErrorMesage()

      OnPropertyChanged(NameOf(FilePath))

    End Set
  End Property

#End Region

  ''' <summary>
  ''' Both branches assign through SelectedRings, so passing the list already held changes nothing.
  ''' </summary>
  Public Sub UpdateSelectedRings(rings As List(Of RingEntity))
    If rings Is Nothing Then
      Me.SelectedRings = Nothing
    Else
      Me.SelectedRings = rings
    End If

  End Sub

  ''' <summary>
  ''' Only FileName is checked, and it is read as a full path. The first failing check wins: a blank
  ''' name or missing directory, then an invalid name, then an invalid directory string, then no
  ''' rings. For example, "C:\out\rings.csv" in an existing folder with rings selected gives an
  ''' empty message.
  ''' </summary>
  Private Sub UpdateErrorMesage()
    ' Perform some verification on the settings above
    Dim isFilenameVerified = UUBase.Common.files.Paths.IsFilenameStringValid(System.IO.Path.GetFileNameWithoutExtension(FileName))
    Dim isTargetDirVerified As Boolean

    ' The blank check comes first because GetDirectoryName of a blank name gives nothing to
    ' validate.
    isTargetDirVerified = Not String.IsNullOrWhiteSpace(FileName) AndAlso UUBase.Common.files.Paths.IsPathStringValid(System.IO.Path.GetDirectoryName(FileName))


    If String.IsNullOrWhiteSpace(FileName) OrElse Not My.Computer.FileSystem.DirectoryExists(System.IO.Path.GetDirectoryName(FileName)) Then
      CurrentErrorMessage = My.Resources.UI_Strings.str_File_path_does_not_exist
      Exit Sub
    ElseIf Not isFilenameVerified Then
      CurrentErrorMessage = String.Format(My.Resources.UI_Strings.str_File_name_not_valid_please_remove)
      Exit Sub
    ElseIf Not isTargetDirVerified Then
      CurrentErrorMessage = String.Format(My.Resources.UI_Strings.str_The_target_directory_is_invalid)
      Exit Sub
    ElseIf Not RingsAreSelected Then
      CurrentErrorMessage = My.Resources.UI_Strings.str_No_rings_selected
      Exit Sub
    End If

    If Not String.IsNullOrWhiteSpace(FileName) Then
      ' Good
      CurrentErrorMessage = String.Empty
      Exit Sub
    End If

    If Not RingsAreSelected Then
      CurrentErrorMessage = My.Resources.UI_Strings.str_No_rings_selected
      Exit Sub
    ElseIf String.IsNullOrWhiteSpace(FileName) Then
      CurrentErrorMessage = My.Resources.UI_Strings.str_No_File_Selected
      Exit Sub
    End If

  End Sub

  Public Sub DecreaseDecimalDigits()
    ' The digit count stays between 0 and 15 and starts at 0, the Integer default.
    If NumDecimalDigits > 0 Then
      NumDecimalDigits -= 1
    End If
  End Sub

  Public Sub IncreaseDecimalDigits()
    If NumDecimalDigits < 15 Then
      NumDecimalDigits += 1
    End If
  End Sub

End Class
