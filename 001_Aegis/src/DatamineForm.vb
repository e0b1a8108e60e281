Imports CalteNor.Common.Components
Imports UU_IO.Datamine.Readers

Public Class DatamineForm

    ''' <summary>
    ''' Created once per window in the constructor and shared by every OK click.
    ''' </summary>
    Private m_datamineReader As DatamineFileReader

    ''' <summary>The window that shows what the Datamine file holds.</summary>
    Public Sub New(globalSettings As GlobalSettings, fileName As String)
        MyBase.New(globalSettings)
        InitializeComponent()
        ' The reader only gets the file name here, and Read is first called when OK is clicked.
        m_datamineReader = New DatamineFileReader(fileName)
    End Sub

    Private Sub okButton_Click(sender As Object, e As EventArgs) Handles okButton.Click
        Dim str As String
        ' Read runs before ToString on every click, and the resulting text replaces whatever the
        ' text box held.
        m_datamineReader.Read()
        str = m_datamineReader.ToString
        TextBox1.Text = str
    End Sub

    ''' <summary>
    ''' Closes the window.
    ''' </summary>
    Private Sub cancelButton_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

End Class
