''' <summary>
''' Wraps one planned hole as a row for a bound list, pairing its planned geometry with surveyed or
''' user-entered values. The planned collar, toe, length and rotation and the four deltas are read
''' live from the hole on every get, so they never go stale but also never notify by themselves.
''' Each New* property returns the hole's surveyed geometry once the hole has a Surveyed object, and
''' otherwise a locally stored value that starts as NaN. A New* setter only updates that local field
''' and raises PropertyChanged with the old and new value, leaving listeners to act on the edit.
''' After the hole's survey changes, callers must invoke NotifyUpdateDeltaProperties so bound views
''' re-read the deltas.
''' </summary>
Public Class BindingEntry
    Implements System.ComponentModel.INotifyPropertyChanged


    ''' <summary>
    ''' Setters raise this with PropertyNotificationEventArgs that carry the old and new value as
    ''' well as the property name. NotifyUpdateDeltaProperties raises it with the name only.
    ''' </summary>
    Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements ComponentModel.INotifyPropertyChanged.PropertyChanged

#Region "Properties"

    ''' <summary>
    ''' Each constant equals the name of the property it identifies, so name-based bindings and
    ''' listeners that compare against these strings stay in step only if a renamed property gets
    ''' its constant renamed too. Within this class only the NEW_* and DELTA_* names are ever
    ''' raised.
    ''' </summary>
    Public Const HOLE_PROPERTY_IDENTIFIER As String = "Hole"
    Public Const HOLENAME_PROPERTY_IDENTIFIER As String = "HoleName"
    Public Const RINGNAME_PROPERTY_IDENTIFIER As String = "RingName"
    Public Const SOURCE_COLLARX_PROPERTY_IDENTIFIER As String = "CollarX"
    Public Const SOURCE_COLLARY_PROPERTY_IDENTIFIER As String = "CollarY"
    Public Const SOURCE_COLLARZ_PROPERTY_IDENTIFIER As String = "CollarZ"
    Public Const SOURCE_TOEX_PROPERTY_IDENTIFIER As String = "ToeX"
    Public Const SOURCE_TOEY_PROPERTY_IDENTIFIER As String = "ToeY"
    Public Const SOURCE_TOEZ_PROPERTY_IDENTIFIER As String = "ToeZ"
    Public Const SOURCE_LENGTH_PROPERTY_IDENTIFIER As String = "Length"
    Public Const SOURCE_ROTATION_PROPERTY_IDENTIFIER As String = "Rotation"
    Public Const DELTA_COLLAR_PROPERTY_IDENTIFIER As String = "DeltaCollar"
    Public Const DELTA_TOE_PROPERTY_IDENTIFIER As String = "DeltaToe"
    Public Const DELTA_LENGTH_PROPERTY_IDENTIFIER As String = "DeltaLength"
    Public Const DELTA_ROTATION_PROPERTY_IDENTIFIER As String = "DeltaRotation"
    Public Const NEW_COLLARX_PROPERTY_IDENTIFIER As String = "NewCollarX"
    Public Const NEW_COLLARY_PROPERTY_IDENTIFIER As String = "NewCollarY"
    Public Const NEW_COLLARZ_PROPERTY_IDENTIFIER As String = "NewCollarZ"
    Public Const NEW_TOEX_PROPERTY_IDENTIFIER As String = "NewToeX"
    Public Const NEW_TOEY_PROPERTY_IDENTIFIER As String = "NewToeY"
    Public Const NEW_TOEZ_PROPERTY_IDENTIFIER As String = "NewToeZ"
    Public Const NEW_LENGTH_PROPERTY_IDENTIFIER As String = "NewLength"
    Public Const NEW_ROTATION_PROPERTY_IDENTIFIER As String = "NewRotation"


    ''' <summary>
    ''' Set once in the constructor and never replaced. The planned, ring and delta getters
    ''' dereference it without a Nothing check, whereas every New* getter checks it first.
    ''' </summary>
    Private _Hole As UUBase.Common.Core.Hole

    ''' <summary>
    ''' These fields back the New* properties only while the hole has no Surveyed data; once it
    ''' does, the getters ignore them.
    ''' </summary>
    Private _NewCollarX As Double
    Private _NewCollarY As Double
    Private _NewCollarZ As Double
    Private _NewToeX As Double
    Private _NewToeY As Double
    Private _NewToeZ As Double
    Private _NewLength As Double

    Private _NewRotation As Double

    ''' <summary>The row of the planned hole given; its surveyed values are not entered yet (NaN).</summary>
    Public Sub New(hole As UUBase.Common.Core.Hole)
        ' All New* fields start as NaN. Because NaN never compares equal with =, the first
        ' assignment of any real number always passes the setters' equality guard and raises a
        ' notification.
        _Hole = hole
        _NewCollarX = Double.NaN
        _NewCollarY = Double.NaN
        _NewCollarZ = Double.NaN
        _NewToeX = Double.NaN
        _NewToeY = Double.NaN
        _NewToeZ = Double.NaN
        _NewLength = Double.NaN
        _NewRotation = Double.NaN
    End Sub

    Public ReadOnly Property Hole As UUBase.Common.Core.Hole
        Get
            Return _Hole
        End Get
    End Property

    Public ReadOnly Property HoleName As String
        Get
            Return _Hole.Id
        End Get
    End Property

    Public ReadOnly Property RingName As String
        Get
            ' Holes without a ring yield an empty name instead of a null-reference failure in a
            ' bound column.
            If _Hole.Ring Is Nothing Then
                Return String.Empty
            End If

            Return _Hole.Ring.Id
        End Get
    End Property


    Public ReadOnly Property CollarX As Double
        Get
            Return _Hole.Planned.Collar.X
        End Get
    End Property

    Public ReadOnly Property CollarY As Double
        Get
            Return _Hole.Planned.Collar.Y
        End Get
    End Property

    Public ReadOnly Property CollarZ As Double
        Get
            Return _Hole.Planned.Collar.Z
        End Get
    End Property

    Public ReadOnly Property ToeX As Double
        Get
            Return _Hole.Planned.Toe.X
        End Get
    End Property

    Public ReadOnly Property ToeY As Double
        Get
            Return _Hole.Planned.Toe.Y
        End Get
    End Property

    Public ReadOnly Property ToeZ As Double
        Get
            Return _Hole.Planned.Toe.Z
        End Get
    End Property

    Public ReadOnly Property Length As Double
        Get
            Return _Hole.Planned.Length
        End Get
    End Property

    Public ReadOnly Property Rotation As Double
        Get
            ' Planned rotation is computed on each read rather than stored. NewRotation makes the
            ' same call with True once survey data exists.
            Return _Hole.CalculateRotationAngle(False)
        End Get
    End Property


    Public ReadOnly Property DeltaCollar As Double
        Get
            ' Read fresh from the hole each time, so the value changes only when the hole's survey
            ' changes, and bound views see that only after NotifyUpdateDeltaProperties.
            Dim delta As Double = _Hole.SurveyedDeltaCollar

            If Double.IsNaN(delta) Then
                Return Double.NaN
            End If

            Return delta
        End Get
    End Property

    Public ReadOnly Property DeltaToe As Double
        Get
            ' A NaN from the hole comes through unchanged, as for DeltaCollar.
            Dim delta As Double = _Hole.SurveyedDeltaToe

            If Double.IsNaN(delta) Then
                Return Double.NaN
            End If

            Return delta
        End Get
    End Property

    Public ReadOnly Property DeltaLength As Double
        Get
            ' Same live read as the other deltas, with NaN passed through.
            Dim delta As Double

            delta = _Hole.SurveyedDeltaLength

            If Double.IsNaN(delta) Then
                Return Double.NaN
            End If

            Return delta
        End Get
    End Property


    Public ReadOnly Property DeltaRotation As Double
        Get
            ' Unlike the other deltas, the hole's value is returned directly with no NaN branch.
            Return _Hole.SurveyedDeltaRotation
        End Get
    End Property


    ''' <summary>
    ''' Getter precedence: a surveyed hole wins over the local field. Example: Surveyed.Collar.X is
    ''' 105.2 and the field holds NaN; setting 110 stores 110 and raises the event with old NaN and
    ''' new 110, yet the getter still returns 105.2.
    ''' </summary>
    Public Property NewCollarX As Double
        Get
            If _Hole Is Nothing Then
                Return _NewCollarX
            Else

                If _Hole.Surveyed Is Nothing Then
                    Return _NewCollarX
                Else
                    Return _Hole.Surveyed.Collar.X
                End If

            End If

        End Get
        Set(value As Double)

            ' Compares against the local field, not what the getter returns. Equal non-NaN values
            ' exit without a notification. Since NaN = NaN is False, assigning NaN to a field
            ' already NaN still raises one.
            If value = _NewCollarX Then
                Exit Property
            End If

            ' Captured before the overwrite so the event can report both values.
            Dim oldValue As Double = _NewCollarX

            _NewCollarX = value

            ' Raised only after the field holds the new value, so a handler reading NewCollarX
            ' sees it, provided the hole has no survey.
            RaiseEvent PropertyChanged(Me, New UUBase.Common.BindingList.PropertyNotificationEventArgs(NEW_COLLARX_PROPERTY_IDENTIFIER, oldValue, _NewCollarX, Nothing))
        End Set
    End Property


    ''' <summary>
    ''' Same surveyed-first getter and guarded, notifying setter as NewCollarX, for the Y
    ''' coordinate.
    ''' </summary>
    Public Property NewCollarY As Double
        Get
            If _Hole Is Nothing Then
                Return _NewCollarY
            Else

                If _Hole.Surveyed Is Nothing Then
                    Return _NewCollarY
                Else
                    Return _Hole.Surveyed.Collar.Y
                End If

            End If
        End Get
        Set(ByVal value As Double)
            If value = _NewCollarY Then
                Exit Property
            End If

            Dim oldY = _NewCollarY
            _NewCollarY = value
            RaiseEvent PropertyChanged(Me, New UUBase.Common.BindingList.PropertyNotificationEventArgs(NEW_COLLARY_PROPERTY_IDENTIFIER, oldY, _NewCollarY, Nothing))
        End Set
    End Property

    ''' <summary>
    ''' Same pattern for the collar Z coordinate.
    ''' </summary>
    Public Property NewCollarZ As Double
        Get
            If _Hole Is Nothing Then
                Return _NewCollarZ
            Else

                If _Hole.Surveyed Is Nothing Then
                    Return _NewCollarZ
                Else
                    Return _Hole.Surveyed.Collar.Z
                End If

            End If
        End Get
        Set(ByVal value As Double)
            If value = _NewCollarZ Then
                Exit Property
            End If

            Dim oldZ = _NewCollarZ
            _NewCollarZ = value
            RaiseEvent PropertyChanged(Me, New UUBase.Common.BindingList.PropertyNotificationEventArgs(NEW_COLLARZ_PROPERTY_IDENTIFIER, oldZ, _NewCollarZ, Nothing))
        End Set
    End Property

    ''' <summary>
    ''' Same pattern for the toe, reading Surveyed.Toe instead of Surveyed.Collar once a survey
    ''' exists.
    ''' </summary>
    Public Property NewToeX As Double
        Get
            If _Hole Is Nothing Then
                Return _NewToeX
            Else

                If _Hole.Surveyed Is Nothing Then
                    Return _NewToeX
                Else
                    Return _Hole.Surveyed.Toe.X
                End If

            End If
        End Get
        Set(ByVal value As Double)
            If value = _NewToeX Then
                Exit Property
            End If

            Dim oldX = _NewToeX
            _NewToeX = value
            RaiseEvent PropertyChanged(Me, New UUBase.Common.BindingList.PropertyNotificationEventArgs(NEW_TOEX_PROPERTY_IDENTIFIER, oldX, _NewToeX, Nothing))
        End Set
    End Property

    ''' <summary>
    ''' Same toe pattern for Y.
    ''' </summary>
    Public Property NewToeY As Double
        Get
            If _Hole Is Nothing Then
                Return _NewToeY
            Else

                If _Hole.Surveyed Is Nothing Then
                    Return _NewToeY
                Else
                    Return _Hole.Surveyed.Toe.Y
                End If

            End If
        End Get
        Set(ByVal value As Double)
            If value = _NewToeY Then
                Exit Property
            End If

            Dim oldY = _NewToeY
            _NewToeY = value
            RaiseEvent PropertyChanged(Me, New UUBase.Common.BindingList.PropertyNotificationEventArgs(NEW_TOEY_PROPERTY_IDENTIFIER, oldY, _NewToeY, Nothing))
        End Set
    End Property

    ''' <summary>
    ''' Same toe pattern for Z.
    ''' </summary>
    Public Property NewToeZ As Double
        Get
            If _Hole Is Nothing Then
                Return _NewToeZ
            Else

                If _Hole.Surveyed Is Nothing Then
                    Return _NewToeZ
                Else
                    Return _Hole.Surveyed.Toe.Z
                End If

            End If
        End Get
        Set(ByVal value As Double)
            If value = _NewToeZ Then
                Exit Property
            End If

            Dim oldZ = _NewToeZ
            _NewToeZ = value
            RaiseEvent PropertyChanged(Me, New UUBase.Common.BindingList.PropertyNotificationEventArgs(NEW_TOEZ_PROPERTY_IDENTIFIER, oldZ, _NewToeZ, Nothing))
        End Set
    End Property

    ''' <summary>
    ''' Same pattern; with a survey present the getter returns Surveyed.Length.
    ''' </summary>
    Public Property NewLength As Double
        Get
            If _Hole Is Nothing Then
                Return _NewLength
            Else

                If _Hole.Surveyed Is Nothing Then
                    Return _NewLength
                Else
                    Return _Hole.Surveyed.Length
                End If

            End If
        End Get
        Set(ByVal value As Double)
            If value = _NewLength Then
                Exit Property
            End If

            Dim oldLength = _NewLength
            _NewLength = value
            RaiseEvent PropertyChanged(Me, New UUBase.Common.BindingList.PropertyNotificationEventArgs(NEW_LENGTH_PROPERTY_IDENTIFIER, oldLength, _NewLength, Nothing))
        End Set
    End Property

    ''' <summary>
    ''' Unlike the coordinate properties, the surveyed value is computed from the hole rather than
    ''' read from a stored field.
    ''' </summary>
    Public Property NewRotation As Double
        Get
            If _Hole Is Nothing Then
                Return _NewRotation
            Else

                If _Hole.Surveyed Is Nothing Then
                    Return _NewRotation
                Else
                    ' Recomputed on every read, so it tracks later changes to the hole's surveyed
                    ' geometry with no local state involved.
                    Return _Hole.CalculateRotationAngle(True)
                End If

            End If
        End Get
        Set(ByVal value As Double)
            ' Same guard as the coordinate setters, including the NaN-to-NaN case still raising a
            ' notification.
            If value = _NewRotation Then
                Exit Property
            End If

            Dim oldY = _NewRotation
            _NewRotation = value
            RaiseEvent PropertyChanged(Me, New UUBase.Common.BindingList.PropertyNotificationEventArgs(NEW_ROTATION_PROPERTY_IDENTIFIER, oldY, _NewRotation, Nothing))
        End Set
    End Property

    ''' <summary>
    ''' The delta getters have no setters and raise nothing themselves, so this sends name-only
    ''' notifications for all four, in the order collar, toe, length, rotation. Call it after the
    ''' hole's surveyed data changes, or bound delta columns keep showing old values.
    ''' </summary>
    Public Sub NotifyUpdateDeltaProperties()
        RaiseEvent PropertyChanged(Me, New UUBase.Common.BindingList.PropertyNotificationEventArgs(DELTA_COLLAR_PROPERTY_IDENTIFIER))

        RaiseEvent PropertyChanged(Me, New UUBase.Common.BindingList.PropertyNotificationEventArgs(DELTA_TOE_PROPERTY_IDENTIFIER))

        RaiseEvent PropertyChanged(Me, New UUBase.Common.BindingList.PropertyNotificationEventArgs(DELTA_LENGTH_PROPERTY_IDENTIFIER))

        RaiseEvent PropertyChanged(Me, New UUBase.Common.BindingList.PropertyNotificationEventArgs(DELTA_ROTATION_PROPERTY_IDENTIFIER))
    End Sub

#End Region

End Class
