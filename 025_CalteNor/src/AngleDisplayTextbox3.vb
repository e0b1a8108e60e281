' Shows an angle in a text box beside a units label and turns typed text back into the stored
' angle. Setting Value or AngularConvention redraws through showValue, which shows the raw number
' (rounded when a RoundingProvider is set) or converter-formatted text. Typed text is read back on
' Validated, or when Return is pressed, either by plain Double parsing or through ParseInput. Each
' stored change goes through OnPropertyChanged("Value"), which also raises ValueChanged.
Imports System.ComponentModel
Imports UUBase.Common.Math
Imports UUBase.Common.Classes

<LicenseProvider(GetType(Common.Classes.VisualLicenseProvider))> _
Public Class AngleDisplayTextbox3
    Implements INotifyPropertyChanged

    Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Public Sub OnPropertyChanged(ByVal str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
        ' ValueChanged follows only the "Value" name, so notifications for other names pass
        ' without it.
        If str = PI_VALUE Then RaiseEvent ValueChanged(Me, EventArgs.Empty)
    End Sub


    Public Overrides Property Font() As Font
        Get
            Return MyBase.Font
        End Get
        Set(ByVal value As Font)
            MyBase.Font = value
            ' The font is copied to both child controls so the number and its units always match.
            TextBoxX1.Font = value
            UnitsLabel.Font = value
        End Set
    End Property
    <DisplayName("Is Dump Convention"), _
     Description("Indicates that the text box will display the angle as if it were a dump convention angle, " & _
        "affectively ignoring the 3rd and 4th quadrant."), RefreshProperties(RefreshProperties.All)> _
    Public Property IsDumpConvention() As Boolean
    <DisplayName("Ignore Angular Converter"), _
     Description("No angular conversion will be applied to the input values. It is up to the code to do that."), _
     RefreshProperties(RefreshProperties.All)> _
    Public Property IgnoreAngularConverter() As Boolean

    Public Property RoundingProvider As Rounding


    Private Shared tp As Single = 0 ' the width of the title area of the control
    Private origSize As Integer

    Private userInput As Boolean = False

    Public Const PI_VALUE As String = "Value"

    Private mwhValue As Double ' the value
    Public Property Value() As Double
        Get
            Return mwhValue
        End Get
        Set(ByVal Val As Double)
            ' Assigning the same number returns early with no redraw or event, so setting 1.5
            ' twice notifies once.
            If mwhValue = Val Then Exit Property
            mwhValue = Val
            showValue()
            OnPropertyChanged(PI_VALUE)
        End Set
    End Property

    ''' <summary>
    ''' Raised with PropertyChanged of the value, whether set or typed: a binding that listens for a
    ''' property's own change event (Mono's) writes the value back through it.
    ''' </summary>
    Public Event ValueChanged As EventHandler

    Private mConv As IAngleConverter
    Public Property AngularConvention() As IAngleConverter
        Get
            Return mConv
        End Get
        Set(ByVal Val As IAngleConverter)
            ' The early exit needs a current converter equal to the new one, so assigning Nothing
            ' after a converter still redraws in radian mode.
            If Not mConv Is Nothing AndAlso mConv.Equals(Val) Then Exit Property
            mConv = Val
            showValue()
        End Set
    End Property

    Private Sub showValue(ByVal Angle As Double)
        If Me.RoundingProvider IsNot Nothing Then
            TextBoxX1.Text = Me.RoundingProvider.RoundToString(Angle)
        Else
            TextBoxX1.Text = Angle.ToString
        End If
        Return
    End Sub

    Private Sub showValue()

        ' Here the stored number is shown without any conversion, yet labelled with the degree
        ' symbol.
        If IgnoreAngularConverter Then
            showValue(mwhValue)
            UnitsLabel.Text = Global.CalteNor.My.Resources.Resources.DEGREE_SYMBOL
        ElseIf mConv Is Nothing Then
            ' hopefully the programmer will set set the converter to something useful
            ' if we got this far, the angle should be in radians
            showValue(mwhValue)
            UnitsLabel.Text = Global.CalteNor.My.Resources.Strings.str_rad
        Else
            If IsDumpConvention Then
                Dim qNum As AngularConverter.QuadrantNumber
                ' The cast needs the converter to be an AngularConverter whenever IsDumpConvention
                ' is on; any other IAngleConverter makes CType throw InvalidCastException.
                qNum = CType(mConv, AngularConverter).whichQuadrant(mwhValue)
                ' A third or fourth quadrant angle is moved by π, and mwhValue itself is
                ' rewritten, not only the text. If whichQuadrant puts 4 rad in the third quadrant,
                ' (4 + π) Mod 2π gives about 0.858.
                If qNum = AngularConverter.QuadrantNumber.Third OrElse qNum = AngularConverter.QuadrantNumber.Fourth Then
                    ' convert the angle to the upper 2 quadrants
                    mwhValue = (mwhValue + System.Math.PI) Mod (2 * System.Math.PI)
                    ' this event will help to redraw the triangle, if one is used
                    OnPropertyChanged(PI_VALUE)
                End If
            End If
            ' This text comes from the converter alone; RoundingProvider is not used on this path.
            TextBoxX1.Text = mConv.Format(mwhValue, False, Nothing, False)
            UnitsLabel.Text = Global.CalteNor.My.Resources.Resources.DEGREE_SYMBOL

        End If
        Return

    End Sub

    ''' <summary>
    ''' Parses the input string and stores the value in mwhValue.
    ''' </summary>
    Private Sub ParseInput(ByVal inString As String)
        If mConv Is Nothing Then
            ' Nothing on a Double gives 0.
            Dim radAngle As Double = Nothing
            ' Unparsable text leaves the stored value as it was and raises no event.
            If Not Double.TryParse(inString, radAngle) Then Exit Sub
            mwhValue = radAngle
            OnPropertyChanged(PI_VALUE)
            Exit Sub
        End If
        Dim Angle As Double = mConv.Parse(inString, False)
        ' A NaN from the converter marks rejected input; showValue then rewrites the box from the
        ' stored angle.
        If Double.IsNaN(Angle) Then
            showValue()
            Exit Sub
        End If
        ' VB Mod keeps the sign: 7 rad becomes about 0.717, while -1 stays -1.
        mwhValue = Angle Mod (2 * System.Math.PI)
        OnPropertyChanged(PI_VALUE)

    End Sub

    Private Sub TextBoxX1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxX1.Validated
        If IgnoreAngularConverter Then
            Dim radAngle As Double = Nothing
            ' In this mode the text is read as a plain Double, with no converter, rounding or
            ' wrapping.
            If Double.TryParse(TextBoxX1.Text, radAngle) Then
                mwhValue = radAngle
                OnPropertyChanged(PI_VALUE)
            End If
        Else
            ParseInput(TextBoxX1.Text)
        End If
        ' The control's own Validated is raised only after the value has been stored.
        Me.OnValidated(e)
    End Sub

    Private Sub TextBoxX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBoxX1.KeyDown
        ' Return commits without leaving the box; the same handler, events included, runs again
        ' when focus leaves.
        If e.KeyCode = Keys.Return Then
            TextBoxX1_Validated(sender, e)
        End If
    End Sub


End Class
