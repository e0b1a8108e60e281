' Keeps eight Surpac string record options, one per kind of drawn item, and stores them as JSON in
' the default settings folder. Load is the entry point. If the file there is missing, it first
' tries to copy the one from the local users folder; failing that, it writes the hard-coded set
' from GetDefaults through Save. It then deserializes the file from the default settings folder.
' Both Save overloads write to that same path, so the next Load reads whatever was last saved, and
' the user-folder file is only used as a seed when the defaults file is absent.
Imports System.IO
Imports calmeZo.Utilities
Imports calmeZo.Utilities.Logging
Imports Newtonsoft.Json
Imports UU_IO.Surpac
Imports UUBase.Common.Serialization
Imports UUBase.Common

''' <summary>
''' Manages the available Surpac string record options.
''' </summary>
Partial Public Class AvailableSurpacStringRecordOptions

#Region "Private Variables"

    ''' <summary>
    ''' Backing field for log, filled on first access rather than when the type loads.
    ''' </summary>
    Private Shared _log As Serilog.ILogger

    Private Const SerializationFileName As String = "surpac_string_record_options.json"

    Private Shared ReadOnly Property log As Serilog.ILogger
        Get
            If _log Is Nothing Then
                _log = LogManager.GetLogger(Of AvailableSurpacStringRecordOptions)()
            End If
            Return _log
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Leaves all eight options Nothing until GetDefaults or deserialization fills them.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Arguments are assigned by position, and this parameter order differs from the order the
    ''' properties are declared below, so callers such as GetDefaults must follow this order
    ''' exactly.
    ''' </summary>
    Public Sub New(holeCollars As SurpacStringRecordOption, holeToes As SurpacStringRecordOption, laserLines As SurpacStringRecordOption,
                   holes As SurpacStringRecordOption, holePivots As SurpacStringRecordOption, referenceLine As SurpacStringRecordOption,
                   ringMarkers As SurpacStringRecordOption, collarCentroid As SurpacStringRecordOption)
        Me.HoleCollars = holeCollars
        Me.HoleToes = holeToes
        Me.LaserLines = laserLines
        Me.Holes = holes
        Me.HolePivots = holePivots
        Me.ReferenceLine = referenceLine
        Me.RingMarkers = ringMarkers
        Me.CollarCentroid = collarCentroid
    End Sub

    Public Property HoleCollars As SurpacStringRecordOption

    Public Property HoleToes As SurpacStringRecordOption

    Public Property HolePivots As SurpacStringRecordOption

    Public Property Holes As SurpacStringRecordOption

    Public Property RingMarkers As SurpacStringRecordOption

    Public Property LaserLines As SurpacStringRecordOption

    Public Property ReferenceLine As SurpacStringRecordOption

    Public Property CollarCentroid As SurpacStringRecordOption

    ''' <summary>
    ''' Points at the file in the local users folder. Load only reads it as a source to copy when
    ''' the defaults file is missing, and Save never writes here.
    ''' </summary>
    Public Shared ReadOnly Property SerializationFullPath As String
        Get
            Return Path.Combine(ProjectConstants.LocalUsersFolder, SerializationFileName)
        End Get
    End Property

    Public Shared ReadOnly Property SerializationPath As String
        Get
            Return ProjectConstants.LocalUsersFolder
        End Get
    End Property

    Public Shared ReadOnly Property FileName As String
        Get
            Return SerializationFileName
        End Get
    End Property

    ''' <summary>
    ''' The copy step runs before the create step, so an existing user file takes precedence over
    ''' GetDefaults when seeding. For example, with the defaults file missing and the user file
    ''' present, the copy succeeds, defaultsExists becomes True, Save is skipped and the copied JSON
    ''' is returned.
    ''' </summary>
    Public Shared Function Load() As AvailableSurpacStringRecordOptions
        log.Debug("Loading available surpac string record options.")
        Dim userFilePath = SerializationFullPath
        Dim defaultsPath As String = Path.Combine(ProjectConstants.DefaultSettingsFolderPath, SerializationFileName)

        Dim userFileExists As Boolean = File.Exists(userFilePath)
        Dim defaultsExists As Boolean = File.Exists(defaultsPath)

        log.Debug(String.Format("userFileExists : {0}", userFileExists))
        log.Debug(String.Format("defaultsExists : {0}", defaultsExists))

        If defaultsExists = False Then
            If userFileExists = True Then
                log.Debug("Copying user settings to defaults")
                Try
                    File.Copy(userFilePath, defaultsPath)
                    ' Checked again rather than assumed True, so a copy that did not produce the
                    ' file falls through to writing the built-in defaults.
                    defaultsExists = File.Exists(defaultsPath)
                Catch ex As Exception
                    ' A copy failure is only logged, and the next block then creates the defaults
                    ' instead.
                    log.Error(ex, "Failed to copy defaults from user settings.")
                End Try
            End If
        End If

        If defaultsExists = False Then
            Try
                log.Debug("Creating and saving defaults.")
                ' Save writes to the same path as defaultsPath, so the read below finds the file
                ' just written.
                AvailableSurpacStringRecordOptions.Save(AvailableSurpacStringRecordOptions.GetDefaults())
            Catch ex As Exception
                Throw ' Pretty major to have an environment that can't dish out defaults!
            End Try

        End If

        Try
            log.Debug("Reading and returning user settings.")
            ' Always reads defaultsPath, never the user-folder file, and any read or parse
            ' exception propagates to the caller.
            Return JSONHelper.DeserializeFromFile(Of AvailableSurpacStringRecordOptions)(defaultsPath, JSONHelper.DefaultJSONSerializationSettings)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Passing Nothing is a no-op rather than an error, so no file is written or overwritten.
    ''' </summary>
    Public Shared Sub Save(ByVal item As AvailableSurpacStringRecordOptions)
        If item Is Nothing Then
            log.Debug("Save : nothing to do.")
            Return
        End If
        Try
            log.Debug("Saving available surpac string record options.")
            Dim userPath As String
            ' Whatever the variable name suggests, this targets the default settings folder, which
            ' is the same file Load reads.
            userPath = Path.Combine(ProjectConstants.DefaultSettingsFolderPath, SerializationFileName)
            log.Debug("Saving to : {0}.")
            ' The settings folder isn't shipped with the program's samples: it is made on the first save.
            Directory.CreateDirectory(ProjectConstants.DefaultSettingsFolderPath)
            JSONHelper.SerializeToFile(Of AvailableSurpacStringRecordOptions)(item, userPath, JSONHelper.DefaultJSONSerializationSettings)
        Catch ex As Exception
            log.Error(ex, "Failed to save available surpac string record options.")
            ' The exception is logged and then rethrown, so when Load falls back to creating
            ' defaults and the folder cannot be written, Load itself fails.
            Throw
        End Try
    End Sub

    Public Sub Save()
        Save(Me)
    End Sub

    ''' <summary>
    ''' Builds the built-in set. The first two options take their name, the constructor value 1 and
    ''' a single list item. The other six take 0 and an empty list, then get a StringNumber and
    ''' DValues entries appended in the order shown.
    ''' </summary>
    Public Shared Function GetDefaults() As AvailableSurpacStringRecordOptions
        Dim tmp As SurpacStringRecordOption
        Dim tmp2 As SurpacStringRecordOption
        Dim tmp3 As SurpacStringRecordOption
        Dim tmp4 As SurpacStringRecordOption
        Dim tmp5 As SurpacStringRecordOption
        Dim tmp6 As SurpacStringRecordOption
        Dim tmp7 As SurpacStringRecordOption
        Dim tmp8 As SurpacStringRecordOption

        tmp = New SurpacStringRecordOption("HOLE_COLLARS", 1, New List(Of String)({"8"}))
        tmp2 = New SurpacStringRecordOption("HOLE_TOES", 1, New List(Of String)({"9"}))
        tmp3 = New SurpacStringRecordOption("1. IREDES Collars", 0, New List(Of String))

        tmp3.StringNumber = 1
        tmp3.DValues.Add("Hole ID")
        tmp3.DValues.Add("Business")
        tmp3.DValues.Add("Project")
        tmp3.DValues.Add("Fan")
        tmp3.DValues.Add("1. IREDES Collars")

        tmp4 = New SurpacStringRecordOption("2. IREDES Toes", 0, New List(Of String))
        tmp4.StringNumber = 32000
        tmp4.DValues.Add("Project")
        tmp4.DValues.Add("2. IREDES Toes")
        tmp4.DValues.Add("Number of Holes in Part")

        tmp5 = New SurpacStringRecordOption("3. IREDES Pivots", 0, New List(Of String))
        tmp5.StringNumber = 32001
        tmp5.DValues.Add("Design Type")
        tmp5.DValues.Add("Elevation")
        tmp5.DValues.Add("Calibrated")
        tmp5.DValues.Add("Project")
        tmp5.DValues.Add("Annotation")
        tmp5.DValues.Add("3. IREDES Pivots")

        tmp6 = New SurpacStringRecordOption("5. Reference Line", 0, New List(Of String))
        tmp6.StringNumber = 16
        tmp6.DValues.Add("Design Type")
        tmp6.DValues.Add("Elevation")
        tmp6.DValues.Add("Calibrated")
        tmp6.DValues.Add("Project")
        tmp6.DValues.Add("Annotation")
        tmp6.DValues.Add("5. Reference Line")

        tmp7 = New SurpacStringRecordOption("6. Ring Markers", 0, New List(Of String))
        tmp7.StringNumber = 2
        tmp7.DValues.Add("Design Type")
        tmp7.DValues.Add("Elevation")
        tmp7.DValues.Add("Calibrated")
        tmp7.DValues.Add("Project")
        tmp7.DValues.Add("Annotation")
        tmp7.DValues.Add("Centroid Angle (Degrees)")
        tmp7.DValues.Add("6. Ring Markers")

        tmp8 = New SurpacStringRecordOption("7. Calculated Results - Centroids", 0, New List(Of String))
        tmp8.StringNumber = 10
        tmp8.DValues.Add("Design Type")
        tmp8.DValues.Add("Project")
        tmp8.DValues.Add("7. Calculated Results - Centroids")

        ' Given the constructor's parameter order, this yields HoleCollars=tmp, HoleToes=tmp2,
        ' LaserLines=tmp4 ("2. IREDES Toes"), Holes=tmp3 ("1. IREDES Collars"), HolePivots=tmp5,
        ' ReferenceLine=tmp6, RingMarkers=tmp7 and CollarCentroid=tmp8.
        Return New AvailableSurpacStringRecordOptions(tmp, tmp2, tmp4, tmp3, tmp5, tmp6, tmp7, tmp8)
    End Function

End Class
