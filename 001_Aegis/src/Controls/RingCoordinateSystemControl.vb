' Shows a picture of a ring coordinate system and keeps a group of radio buttons in step with one
' stored integer, the selected transformation. Setting the SelectedTransformation property swaps
' the picture, checks the matching radio button and raises PropertyChanged, so data binding and
' the property grid can follow it. When the user checks a button, its handler sends the value back
' through the same setter. The Updating flag is set around that write, which stops the radio
' button updates in the setter from feeding back into the handlers.
Imports IREDES.Core.Ring
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace Controls
Public Class RingCoordinateSystemControl
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' The value is kept as an Integer and cast to Transformation only when an image is looked up.
    ''' Because of that cast, any integer is accepted, and values outside the enumeration fall
    ''' through to the Case Else branches. RefreshProperties.All makes a property grid re-read every
    ''' property after this one changes.
    ''' </summary>
    <Category("Custom"), RefreshProperties(RefreshProperties.All), DisplayName("Default Transformation"), Description("The default transformation to apply to the control.")> Public Property SelectedTransformation() As Integer
        Get
            Return _selectedTransformation
        End Get
        Set(ByVal Value As Integer)
            ' Writing the value already stored does not raise PropertyChanged. It only loads the
            ' picture if the picture box is still empty, which covers a first assignment equal to
            ' the field's default of zero.
            If _selectedTransformation <> Value Then
                ' The field is stored first so that the image lookup and the radio button lookup
                ' below read the new value. PropertyChanged is raised last, so listeners see the
                ' picture and buttons already updated.
                _selectedTransformation = Value
                UpdateRingCoordinateSystem()

                ' Checking a button here fires CheckedChanged handlers. Under SetTransformation
                ' they exit because Updating is set. Under an outside write, the newly checked
                ' button's handler passes the same value back, and the equality test above stops
                ' it.
                UpdateRadioButtons()
                Me.OnPropertyChanged(PI_SELECTEDTRANSFORMATION)

            ElseIf CSPictureBox.Image Is Nothing Then
                CSPictureBox.Image = Me.GetRingTransformationImage
            End If
        End Set
    End Property

    ''' <summary>
    ''' The raised name matches the property name, so binding code that listens for this property
    ''' name will respond.
    ''' </summary>
    Public Const PI_SELECTEDTRANSFORMATION As String = "SelectedTransformation"
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Private _selectedTransformation As Int32
    ''' <summary>
    ''' True only while SetTransformation is writing the property. Every CheckedChanged handler
    ''' tests this flag first.
    ''' </summary>
    Private _Updating As Boolean

    Protected Sub OnPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private Property Updating() As Boolean
        Get
            Return _Updating
        End Get
        Set(ByVal Value As Boolean)
            _Updating = Value
        End Set
    End Property

    ''' <summary>
    ''' BeginUpdate and EndUpdate must bracket the write as a pair, because nothing else clears the
    ''' flag.
    ''' </summary>
    Private Sub BeginUpdate()
        Updating = True
    End Sub

    Private Sub EndUpdate()
        Updating = False
    End Sub

    Private Sub UpdateRingCoordinateSystem()
        Me.CSPictureBox.Image = Me.GetRingTransformationImage
    End Sub

    ''' <summary>
    ''' Exactly one case runs, and each case leaves through Exit Sub. Checking one radio button
    ''' unchecks the others in its group, so no button is cleared here.
    ''' </summary>
    Private Sub UpdateRadioButtons()

            Select Case SelectedTransformation
                Case Transformation.YZR
                    Me.YZRRadioButton.Checked = True
                    Exit Sub
                Case Transformation.YXR
                    Me.YXRRadioButton.Checked = True
                    Exit Sub
                Case Transformation.ZXR
                    Me.ZXRRadioButton.Checked = True
                    Exit Sub
                Case Transformation.ZYR
                    Me.ZYRRadioButton.Checked = True
                    Exit Sub
                Case Transformation.XZR
                    Me.XZRRadioButton.Checked = True
                    Exit Sub
                Case Transformation.XYR
                    Me.XYRRadioButton.Checked = True
                    Exit Sub
                Case Transformation.YXL
                    Me.YXLRadioButton.Checked = True
                    Exit Sub
                Case Transformation.YZL
                    Me.YZLRadioButton.Checked = True
                    Exit Sub
                Case Transformation.ZXL
                    Me.ZXLRadioButton.Checked = True
                    Exit Sub
                Case Transformation.ZYL
                    Me.ZYLRadioButton.Checked = True
                    Exit Sub
                Case Transformation.ZminusX
                    Me.ZminusXLRadioButton.Checked = True
                    Exit Sub
                Case Transformation.XYL
                    Me.XYLRadioButton.Checked = True
                    Exit Sub
                Case Transformation.XZL
                    Me.XZLRadioButton.Checked = True
                    Exit Sub
                Case Else
                    ' An unmatched value checks the XYR button.
                    Me.XYRRadioButton.Checked = True
                    Exit Sub
            End Select
        End Sub

    ''' <summary>
    ''' Sets the guard flag, writes through the public setter so the image, buttons and event all
    ''' update, then clears the flag.
    ''' </summary>
    Private Sub SetTransformation(ByVal T As Transformation)
        BeginUpdate()
        SelectedTransformation = T
        EndUpdate()

    End Sub

    Private Sub XZRRadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles XZRRadioButton.CheckedChanged
        ' The handler returns when this button is unchecked, so only the newly checked button
        ' stores its value. The guard and the setter's equality test are what stop repeated work.
        If Updating OrElse Not XZRRadioButton.Checked Then Exit Sub
        SetTransformation(Transformation.XZR)
    End Sub

    ''' <summary>
    ''' The handlers below follow the pattern of the XZR handler. They differ only in the button
    ''' they test and the enumeration value they pass.
    ''' </summary>
    Private Sub XYRRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles XYRRadioButton.CheckedChanged
        If Updating OrElse Not XYRRadioButton.Checked Then Exit Sub
        SetTransformation(Transformation.XYR)
    End Sub

    Private Sub YXRRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles YXRRadioButton.CheckedChanged
        If Updating OrElse Not YXRRadioButton.Checked Then Exit Sub
        SetTransformation(Transformation.YXR)
    End Sub

    Private Sub ZXRRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZXRRadioButton.CheckedChanged
        If Updating OrElse Not ZXRRadioButton.Checked Then Exit Sub
        SetTransformation(Transformation.ZXR)
    End Sub

    Private Sub YZRRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles YZRRadioButton.CheckedChanged
        If Updating OrElse Not YZRRadioButton.Checked Then Exit Sub
        SetTransformation(Transformation.YZR)
    End Sub

    Private Sub ZYRRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZYRRadioButton.CheckedChanged
        If Updating OrElse Not ZYRRadioButton.Checked Then Exit Sub
        SetTransformation(Transformation.ZYR)
    End Sub

    Private Sub XZLRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles XZLRadioButton.CheckedChanged
        If Updating OrElse Not XZLRadioButton.Checked Then Exit Sub
        SetTransformation(Transformation.XZL)

    End Sub

    Private Sub XYLRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles XYLRadioButton.CheckedChanged
        If Updating OrElse Not XYLRadioButton.Checked Then Exit Sub
        SetTransformation(Transformation.XYL)

    End Sub

    Private Sub YXLRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles YXLRadioButton.CheckedChanged
        If Updating OrElse Not YXLRadioButton.Checked Then Exit Sub
        SetTransformation(Transformation.YXL)
    End Sub

    Private Sub ZXLRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZXLRadioButton.CheckedChanged
        If Updating OrElse Not ZXLRadioButton.Checked Then Exit Sub
        SetTransformation(Transformation.ZXL)

    End Sub

    Private Sub YZLRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles YZLRadioButton.CheckedChanged
        If Updating OrElse Not YZLRadioButton.Checked Then Exit Sub
        SetTransformation(Transformation.YZL)

    End Sub

    Private Sub ZYLRadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZYLRadioButton.CheckedChanged
        If Updating OrElse Not ZYLRadioButton.Checked Then Exit Sub
        SetTransformation(Transformation.ZYL)

    End Sub

    Private Sub ZminusXLRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZminusXLRadioButton.CheckedChanged
        If Updating OrElse Not ZminusXLRadioButton.Checked Then Exit Sub
        ' ZminusXLRadioButton maps to Transformation.ZminusX, not to an L-suffixed value.
        SetTransformation(Transformation.ZminusX)
    End Sub

    ''' <summary>
    ''' Uses the currently stored integer, cast to Transformation, and returns the overload's
    ''' result. The property setter and UpdateRingCoordinateSystem both use it to refresh the
    ''' picture box.
    ''' </summary>
    Public Function GetRingTransformationImage() As Drawing.Image
        GetRingTransformationImage = Me.GetRingTransformationImage(CType(SelectedTransformation, Transformation))
    End Function

    ''' <summary>
    ''' Maps each enumeration value to the project resource image of the same name. It does not
    ''' change the control, so it can be called for any transformation.
    ''' </summary>
    Public Function GetRingTransformationImage(ByVal ringTransformation As Transformation) As Drawing.Image
        Select Case ringTransformation
            Case Transformation.XZR
                Return My.Resources.XZR
            Case Transformation.XYL
                Return My.Resources.XYL
            Case Transformation.XZL
                Return My.Resources.XZL
            Case Transformation.YXL
                Return My.Resources.YXL
            Case Transformation.YZL
                Return My.Resources.YZL
            Case Transformation.ZXL
                Return My.Resources.ZXL
            Case Transformation.ZYL
                Return My.Resources.ZYL
            Case Transformation.ZminusX
                Return My.Resources.ZminusX
            Case Transformation.XYR
                Return My.Resources.XYR
            Case Transformation.YXR
                Return My.Resources.YXR
            Case Transformation.ZXR
                Return My.Resources.ZXR
            Case Transformation.YZR
                Return My.Resources.YZR
            Case Transformation.ZYR
                Return My.Resources.ZYR
            ' Any value with no case of its own, including an out-of-range integer cast from
            ' SelectedTransformation, gets the XZR image.
            Case Else
                Return My.Resources.XZR

        End Select
    End Function

End Class
End Namespace
