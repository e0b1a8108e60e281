' Keeps a stored copy of the text box's content. On each key release it compares that copy with
' Text; if they differ it raises OnTextChanging with the old and new text, then stores the new
' text, which raises PropertyChanged.
Imports DevComponents.DotNetBar.Rendering
Imports System.ComponentModel
Public Class TextBoxWithTextChangingEvent
    Implements INotifyPropertyChanged

    Public Event OnTextChanging(ByVal sender As Object, ByVal args As TextChangingEventArgs)

    Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Sub OnPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    Private mCurrentText As String

    Public Const PI_CURRENT_TEXT As String = "CurrentText"

    ''' <summary>
    ''' Hidden keeps the designer from writing this value into generated form code.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property CurrentText() As String
        Get
            Return mCurrentText
        End Get
        Set(ByVal value As String)
            mCurrentText = value
            ' Writing Text here keeps the control and the stored copy equal, so the next OnKeyUp
            ' sees no change until the user edits.
            Text = value
            OnPropertyChanged(PI_CURRENT_TEXT)
        End Set
    End Property

    Protected Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)
        MyBase.OnKeyUp(e)
        If CurrentText = Text Then Exit Sub

        RaiseEvent OnTextChanging(Me, New TextChangingEventArgs With {.PreviousText = CurrentText, .NewText = Text})


        CurrentText = Text
    End Sub


End Class
