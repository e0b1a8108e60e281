' Opens one of three compiled help files in hh.exe, either at a numeric topic or at its start
' page, and keeps one viewer process per file in shared fields. Each public Show method first
' closes the process stored for its file, then stores a new Process and hands it to StartHelp or
' StartSimpleHelp. Closing kills that process if it is still running and disposes it. The start
' methods build the hh.exe arguments around a path from GetHelpFileLocation, whose folder depends
' on the current user type. With a private constructor and only shared members, the class is used
' without instances.
Imports System.IO

<System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1812:AvoidUninstantiatedInternalClasses")> _
Public NotInheritable Class AegisHelp

#Region " Private Constants "

    Private Const HELP_FILE_NAME As String = "aegis.chm"
    Private Const TUTORIAL_HELP_FILE_NAME As String = "break_tutorial.chm"
    Private Const KB_HELP_FILE_NAME As String = "kb.chm"

#End Region

#Region " Private Declarations "

    ''' <summary>
    ''' Each field holds the last viewer started for its file. It is Nothing before the first Show
    ''' call for that file and after its Close method runs.
    ''' </summary>
    Private Shared HELP_SYSTEM As Process
    Private Shared TUTORIAL_HELP_SYSTEM As Process
    Private Shared KB_HELP_SYSTEM As Process

#End Region

#Region " Constructors "

    Private Sub New()

    End Sub

#End Region

#Region " Private Methods "

    Private Shared Function GetHelpFileLocation(ByVal strFileName As String) As String

        Dim strRV As String
        Dim objParent As DirectoryInfo

        ' For the candidate user type the file is looked up two folders above the executing
        ' assembly's folder; for every other type it is looked up in the app domain base
        ' directory.
        Select Case calmeZoUserInfo.UserType

            Case calmeZoUserInfo.HIGHWALL_BREAKER_CANDIDATE_USER_TYPE

                Dim objHelpInfo As System.IO.FileInfo = _
                    New System.IO.FileInfo(Reflection.Assembly.GetExecutingAssembly().Location)

                objParent = objHelpInfo.Directory.Parent
                objParent = objParent.Parent

                ' Path.Combine skips the empty segments, so an assembly in C:\a\b\c gives C:\a
                ' joined with the file name.
                strRV = IO.Path.Combine(objParent.FullName, "", "", "", strFileName)

            Case Else

                strRV = IO.Path.Combine(System.AppDomain.CurrentDomain.BaseDirectory, strFileName)

        End Select

        Return strRV

    End Function

    ''' <summary>
    ''' A process that is still running is killed, and any non-Nothing process is then disposed;
    ''' callers clear their own field afterwards.
    ''' </summary>
    Private Shared Sub CloseHelpSystem(ByVal Process As Process)

        If Not (Process Is Nothing) Then
            If Not (Process.HasExited) Then
                Process.Kill()
            End If
            Process.Dispose()
        End If

    End Sub

    Private Shared Sub StartHelp(ByVal Process As Process, ByVal TopicId As String, ByVal FileName As String)

        Dim Info As ProcessStartInfo

        Info = New ProcessStartInfo("hh.exe")

        Info.Verb = "open"
        ' The topic id fills both the map id and the folder inside the help file, so topic 12 with
        ' path P gives "-mapid 12 ms-its:P::/ms_12/index.htm".
        Info.Arguments = String.Format("-mapid {0} ms-its:{1}::/ms_{0}/index.htm", TopicId, GetHelpFileLocation(FileName))
        Info.UseShellExecute = True
        Process.StartInfo = Info

        Process.Start()

    End Sub

    Private Shared Sub StartSimpleHelp(ByVal Process As Process, ByVal FileName As String)

        Dim Info As ProcessStartInfo

        Info = New ProcessStartInfo("hh.exe")

        Info.Verb = "open"

        ' No map id is passed here, so only the help file itself is named.
        Info.Arguments = String.Format("ms-its:{0}", GetHelpFileLocation(FileName))

        Info.UseShellExecute = True
        Process.StartInfo = Info
        Process.Start()

    End Sub

    Private Shared Sub CloseKBHelpSystem()
        CloseHelpSystem(KB_HELP_SYSTEM)
        ' Clearing the field keeps a later close from touching the disposed process.
        KB_HELP_SYSTEM = Nothing
    End Sub

    Private Shared Sub CloseTutorialHelpSystem()
        CloseHelpSystem(TUTORIAL_HELP_SYSTEM)
        TUTORIAL_HELP_SYSTEM = Nothing
    End Sub

    Private Shared Sub CloseMainHelpSystem()
        CloseHelpSystem(HELP_SYSTEM)
        HELP_SYSTEM = Nothing
    End Sub

#End Region

#Region " Public Methods "

    Public Shared Sub ShowHelpTopicByID(ByVal topic_id As TopicIds.HelpTopicIds)

        Dim strTopicID As String
        Dim intTopicID As Integer

        ' The enum's underlying number, not its member name, becomes the topic string passed to
        ' StartHelp.
        intTopicID = topic_id
        strTopicID = intTopicID.ToString()

        ' Closing first replaces any viewer already open on the main file instead of leaving a
        ' second one running.
        CloseMainHelpSystem()

        HELP_SYSTEM = New Process()

        StartHelp(HELP_SYSTEM, strTopicID, HELP_FILE_NAME)

    End Sub

    Public Shared Sub ShowHelp()

        CloseMainHelpSystem()

        HELP_SYSTEM = New Process()

        StartSimpleHelp(HELP_SYSTEM, HELP_FILE_NAME)

    End Sub

    Public Shared Sub ShowBreakTutorialHelpTopicByID(ByVal topic_id As TutorialTopicIds.BreakTutorialTopic)

        Dim strTopicID As String
        Dim intTopicID As Integer

        intTopicID = topic_id

        strTopicID = intTopicID.ToString()

        CloseTutorialHelpSystem()

        TUTORIAL_HELP_SYSTEM = New Process()

        StartHelp(TUTORIAL_HELP_SYSTEM, strTopicID, TUTORIAL_HELP_FILE_NAME)

    End Sub

    Public Shared Sub ShowBreakTutorialHelp()

        CloseTutorialHelpSystem()

        TUTORIAL_HELP_SYSTEM = New Process()

        StartSimpleHelp(TUTORIAL_HELP_SYSTEM, TUTORIAL_HELP_FILE_NAME)

    End Sub

    Public Shared Sub ShowKBHelpTopicByID(ByVal topic_id As KBTopicIds.KBHelpTopicIds)

        Dim strTopicID As String
        Dim intTopicID As Integer

        intTopicID = topic_id

        strTopicID = intTopicID.ToString()

        CloseKBHelpSystem()

        KB_HELP_SYSTEM = New Process()

        StartHelp(KB_HELP_SYSTEM, strTopicID, KB_HELP_FILE_NAME)

    End Sub

    Public Shared Sub ShowKBHelp()

        CloseKBHelpSystem()

        KB_HELP_SYSTEM = New Process()

        StartSimpleHelp(KB_HELP_SYSTEM, KB_HELP_FILE_NAME)

    End Sub

#End Region

End Class
