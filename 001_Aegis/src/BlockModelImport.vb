' Lets the user pick a Datamine block model file and loads it into ActiveProject when OK is
' clicked. On load it reuses the path remembered in StringMap, or prompts for a file straight away
' if none is stored. The path is written back to StringMap only after a read succeeds, so the next
' session starts from the last imported file.
Imports System.IO

Public Class BlockModelImport

    Private _datamineFileName As String
    Private Const BLOCK_MODEL_FILE_KEY = "AegisImportBlockModelDefaultFile"

    ''' <summary>Imports a Datamine block model into the active project.</summary>
    Public Sub New(globalSettings As GlobalSettings)
        MyBase.New(globalSettings)
        InitializeComponent()
        AddHandler Load, AddressOf BlockModelImport_Load
    End Sub

    Private Sub BlockModelImport_Load(sender As Object, e As EventArgs)

        ' Because the key is set only after a successful read, the file prompt keeps appearing on
        ' load until one import works.
        If StringMap.ContainsKey(BLOCK_MODEL_FILE_KEY) Then
            _datamineFileName = StringMap(BLOCK_MODEL_FILE_KEY)
            fileNameStromaTextbox.Text = _datamineFileName
        Else
            LoadDefaultFileName()
        End If

    End Sub

    Private Sub LoadDefaultFileName()
        Dim fileName As String = Common.UserPrompts.OpenFileDialogPrompt(Me, My.Resources.UI_Strings.str_Select_Datamine_File,
                                                                        ProjectConstants.ConstructExtensionFilter(ProjectConstants.SupportedExtensions.Datamine))
        ' An empty result from the prompt leaves the previous path and textbox unchanged.
        If Not String.IsNullOrEmpty(fileName) Then
            fileNameStromaTextbox.Text = fileName
            _datamineFileName = fileName
        End If
    End Sub

    Private Sub ReadBlockModelFile()

        Dim blockModelFileReader As UU_IO.Datamine.Readers.BlockModelReader
        ' With no path chosen, nothing is read and OK simply closes the form.
        If String.IsNullOrEmpty(_datamineFileName) Then
            Return
        Else
            blockModelFileReader = New UU_IO.Datamine.Readers.BlockModelReader(_datamineFileName)
        End If

        Try
            blockModelFileReader.IsMetric = metricRadioButton.Checked
            blockModelFileReader.Read()

            ActiveProject.BlockModel = blockModelFileReader.BlockModel
            ' Existing display parameters are kept, so a re-import does not reset them.
            If ActiveProject.BlockModelDisplayParameters Is Nothing Then
                ActiveProject.BlockModelDisplayParameters = New UUBase.Common.Core.BlockModelDisplayParameters
            End If
            StringMap(BLOCK_MODEL_FILE_KEY) = _datamineFileName
        Catch ex As IOException
            MessageBox.Show(Me, String.Format(My.Resources.UI_Strings.msg_Block_Model_Locked_X, ex.Message), My.Resources.UI_Strings.str_Block_Model_Locked)
        End Try
    End Sub

    Private Sub OkButton_Click(sender As Object, e As EventArgs) Handles okButton.Click
        ReadBlockModelFile()
        ' The form closes whether or not the import succeeded.
        Me.Close()
    End Sub

    Private Sub AbortButton_Click(sender As Object, e As EventArgs) Handles abortButton.Click
        Me.Close()
    End Sub

    Private Sub ChooseFileButton_Click(sender As Object, e As EventArgs) Handles chooseFileButton.Click
        LoadDefaultFileName()
    End Sub

End Class
