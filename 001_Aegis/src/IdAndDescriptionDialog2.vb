' Collects a name (Id) and a description in a modal dialog. The two text boxes are bound to the Id
' and Description properties, and PropertyChanged is raised on every real change. OK closes the
' dialog with a result of OK only when the Id is not blank.
Imports System.ComponentModel
Imports CalteNor.Common.Databinding


Public Class IdAndDescriptionDialog2
    Implements INotifyPropertyChanged

    Private _databindingController As RecursiveDataBindingController

    ''' <summary>A dialog asking for a name (Id) and a description under the title given.</summary>
    Public Sub New(title As String)
        InitializeComponent()
        Me.Text = title
        ' The two text boxes edit Id and Description.
        _databindingController = New RecursiveDataBindingController(Me)
        ' Each text box's Text is bound to the property named by the constant. The same constants
        ' name the PropertyChanged events, so each constant must stay equal to its property's
        ' name.
        _databindingController.add(idStromaTextbox, "Text", ID_PROPERTY_IDENTIFIER)
        _databindingController.add(descriptionStromaTextbox, "Text", DESCRIPTION_PROPERTY_IDENTIFIER)
    End Sub


    Public Const ID_PROPERTY_IDENTIFIER As String = "Id"
    Private _id As String

    Public Const DESCRIPTION_PROPERTY_IDENTIFIER As String = "Description"
    Private _description As String


    Public Property Id As String
        Get
            Return _id
        End Get
        Set(value As String)
            ' String.Equals counts Nothing and Nothing as equal, so re-setting Nothing raises no
            ' event. Nothing versus "" counts as a change and raises one.
            If Not String.Equals(_id, value) Then
                _id = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(ID_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

    Public Property Description As String
        Get
            Return _description
        End Get
        Set(value As String)
            If Not String.Equals(_description, value) Then
                _description = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(DESCRIPTION_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged


    Private Sub IdAndDescriptionDialog_Load(sender As Object, e As EventArgs) Handles Me.Shown
        Me.CenterToParent()
    End Sub

    Private Sub IdAndDescriptionDialog_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        idStromaTextbox.Focus()
    End Sub

    Private Sub OK_Click(sender As Object, e As EventArgs) Handles okButton.Click
        ' Checks the backing field, which holds only what the binding has pushed. An Id of "   "
        ' is rejected, and the dialog stays open with its result unchanged.
        If String.IsNullOrWhiteSpace(_id) Then
            MessageBox.Show(Me, My.Resources.UI_Strings.str_Please_Provide_Name, My.Resources.UI_Strings.str_Error)
            Return
        End If

        Me.DialogResult = DialogResult.OK
        Me.Close()

    End Sub

    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Closes without setting OK, so ShowDialog returns Cancel to the caller.
        Me.Close()
    End Sub

End Class
