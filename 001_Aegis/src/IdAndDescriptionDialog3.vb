' A modal form that collects a name and a description, binding two text boxes to its own Id and
' Description properties through change notifications. One constructor edits an existing name and
' the other proposes a fresh one. Load attaches the bindings, and the OK handler checks the name
' before closing with an OK result.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Windows.Forms
Imports DevComponents.DotNetBar
Imports calmeZo.Utilities.Strings

''' <summary>
''' Dialog to collect new ID and description
''' </summary>
Public Class IdAndDescriptionDialog3
Implements INotifyPropertyChanged
#Region "Private Variables"
    ''' <summary>
    ''' Holds the caller's list by reference, so removing the initial name in the edit constructor
    ''' also changes the caller's list.
    ''' </summary>
    Private ReadOnly _existingNames As List(Of String)
    Private ReadOnly _nameAlreadyExistsMessage As String
    Private _id As String
#End Region

#Region "Program Constants"
    Public Const PI_ID As String = "Id"
    Public Const PI_DESCRIPTION As String = "Description"
#End Region

#Region "Data Binding Variables"
    Private _description As String
#End Region

    Public Sub New(ByVal formTitle As String, ByVal initialName As String, ByVal initialDescription As String, ByVal existingNames As List(Of String), ByVal nameAlreadyExistsMessage As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _existingNames = existingNames
        _nameAlreadyExistsMessage = nameAlreadyExistsMessage

        If _existingNames IsNot Nothing Then
            ' Removing the current name lets the user confirm it unchanged without it counting as
            ' a duplicate; Remove drops only the first match.
            If _existingNames.Contains(initialName) Then
                _existingNames.Remove(initialName)
            End If
        End If

        Me.Text = formTitle
        Id = initialName
        Description = initialDescription
    End Sub

    Public Sub New(ByVal formTitle As String, ByVal baseName As String, ByVal existingNames As List(Of String), ByVal nameAlreadyExistsMessage As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _existingNames = existingNames
        _nameAlreadyExistsMessage = nameAlreadyExistsMessage
        Me.Text = formTitle
        ' The starting Id comes from the GetUniqueName extension applied to baseName against
        ' existingNames; nothing is removed from the list here.
        Id = baseName.GetUniqueName(existingNames, True, 0, False)
        Description = String.Empty
    End Sub

#Region "Data Binding Variables"
    Public Property Id() As String
        Get
            Return _id
        End Get
        Set(ByVal value As String)
            ' Raising the event only on a real change avoids redundant notifications between the
            ' bound text box and this property.
            If Not String.Equals(_id, value) Then
                _id = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PI_ID))
            End If
        End Set
    End Property

    Public Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            If Not String.Equals(_description, value) Then
                _description = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PI_DESCRIPTION))
            End If
        End Set
    End Property

#End Region

    Private Sub IdAndDescriptionDialog3_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        CenterToParent()
        ' The bindings are made in Load, after a constructor has set the values, so the boxes open
        ' filled. OnPropertyChanged pushes each keystroke into the property, so _id is current
        ' when OK is clicked.
        txt_description.DataBindings.Add(String.Empty, Me, PI_DESCRIPTION, True, DataSourceUpdateMode.OnPropertyChanged)
        txt_name.DataBindings.Add(String.Empty, Me, PI_ID, True, DataSourceUpdateMode.OnPropertyChanged)
    End Sub

    Private Sub IdAndDescriptionDialog3_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        txt_name.Focus()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, e As EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub okButton_Click(ByVal sender As Object, e As EventArgs) Handles okButton.Click
        ' A blank or whitespace-only name keeps the dialog open, because DialogResult is not set.
        If String.IsNullOrWhiteSpace(_id) Then
            MessageBox.Show(Me, My.Resources.UI_Strings.str_Please_Provide_Name, My.Resources.UI_Strings.str_Empty_Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        If _existingNames IsNot Nothing Then
            ' The duplicate check runs only when a non-empty list was supplied.
            If _existingNames.Any() Then
                If Not _existingNames.IsUnique(_id) Then
                    MessageBox.Show(Me, _nameAlreadyExistsMessage, My.Resources.UI_Strings.str_Duplicate_Name, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return
                End If
            End If
        End If

        ' ShowDialog then returns OK, and the caller can read Id and Description.
        DialogResult = DialogResult.OK
        Close()
    End Sub

#Region "INotifyPropertyChanged Implementation"
    ''' <summary>
    ''' Bound controls listen to this event to refresh when Id or Description is set in code.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
#End Region

End Class
