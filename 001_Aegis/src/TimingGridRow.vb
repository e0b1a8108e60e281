Imports System.ComponentModel
Imports System.Linq
Imports System.Linq.Enumerable
Imports UUBase.Common.Core
Imports CalteNor

''' <summary>
''' Base row for the timing grid. Subclasses supply the delay columns, availability and status
''' refresh. The linked entities may be Nothing, and the ID and length columns fall back to empty or
''' NaN when they are.
''' </summary>
Public MustInherit Class TimingGridRow
    Implements INotifyPropertyChanged
    Implements IContainReadonlyProperties
    Implements IDisplayDecimals

    'Event to handle delay changes
    Public Event DelayChangeRequested(ByVal points As List(Of PrimingPoint), ByVal newDelay As Double)
    'Event to handle delay number changes
    Public Event DelayNumberChangeRequested(ByVal points As List(Of PrimingPoint), ByVal newDelayNumber As Double)

    'Raises a delay change event
    Protected Sub OnDelayChangeRequested(ByVal points As List(Of PrimingPoint), ByVal newDelay As Double)

        RaiseEvent DelayChangeRequested(points, newDelay)

    End Sub
    'Raises a delay number change event
    Protected Sub OnDelayNumberChangeRequested(ByVal points As List(Of PrimingPoint), ByVal newDelayNumber As Double)

        RaiseEvent DelayNumberChangeRequested(points, newDelayNumber)

    End Sub

    'Event raised when a property value changes
    Public Event PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged
    'Raises the PropertyChanged event for the specified property
    Public Sub OnPropertyChanged(ByVal str As String)

        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))

    End Sub

    ''' <summary>A row linked to the ring's hole, and to its charge and priming point where the row stands for them.</summary>
    Protected Sub New(ringEntity As RingEntity, hole As Hole, charge As Charge, primingPoint As PrimingPoint)
        _ringEntity = ringEntity
        _hole = hole
        _charge = charge
        _primerPoint = primingPoint
    End Sub

    'Each row in the grid may be linked to a specific hole, charge and primer point
    Protected _ringEntity As RingEntity
    Public ReadOnly Property AssociatedRingEntity As RingEntity
        Get
            Return _ringEntity
        End Get
    End Property
    Protected _hole As Hole
    Public ReadOnly Property AssociatedHole As Hole
        Get
            Return _hole
        End Get
    End Property
    Protected _charge As Charge
    Public ReadOnly Property AssociatedCharge As Charge
        Get
            Return _charge
        End Get
    End Property
    Protected _primerPoint As PrimingPoint
    Public ReadOnly Property AssociatedPrimerPoint As PrimingPoint
        Get
            Return _primerPoint
        End Get
    End Property

    'Property to list which fields are not available for editing when the row is unavailable
    <PropertyOrder(-2)>
    Public ReadOnly Property ReadOnlyProperties As List(Of String) Implements IContainReadonlyProperties.ReadOnlyProperties
        Get
            If Unavailable Then
                ' A new list is built on each read. Delay and DelayNumber are locked only while
                ' the row is unavailable.
                Return {NameOf(Delay), NameOf(DelayNumber)}.ToList
            Else
                Return New List(Of String)()
            End If

        End Get
    End Property

    'N.B The IDisplayDecimals interface was added for compatibility with the new number editor.
    'It was not used elsewhere in this class - so I have placed some code here to ensure propertygrid receives change notifications.

    Protected _digits As Integer
    ''' <summary>
    ''' These constants must match the property names exactly, because the grid finds the property
    ''' by the name in PropertyChanged.
    ''' </summary>
    Public Const PI_DISPLAYED_DIGITS As String = "DisplayedDigits"
    <PropertyOrder(-2),
     Description("The maximum number of decimal places to display"),
     DisplayName("Displayed Digits"),
     Category("Formatting")>
    Public Property DisplayedDigits As Integer Implements IDisplayDecimals.DisplayedDigits
        Get
            Return _digits
        End Get
        Set(ByVal value As Integer)
            If _digits <> value Then
                _digits = value  'Only update if it differs
                OnPropertyChanged(PI_DISPLAYED_DIGITS)  'and send a notification to ensure the grid resets its cached value (if any)
            End If
        End Set
    End Property

    Protected _trailing_zeros As Boolean
    Public Const PI_TRAILING_ZEROS As String = "DisplayTrailingZeros"
    <PropertyOrder(-1),
     Description("Set whether to display trailing zeros"),
     DisplayName("Should Display Trailing Zeros"),
     Category("Formatting")>
    Public Property DisplayTrailingZeros As Boolean Implements IDisplayDecimals.DisplayTrailingZeros
        Get
            Return _trailing_zeros
        End Get
        Set(ByVal value As Boolean)
            If value <> _trailing_zeros Then
                _trailing_zeros = value
                OnPropertyChanged(PI_TRAILING_ZEROS)
            End If
        End Set
    End Property

    'N.B The delay and delay number is null if only one of primers return true
    Public Const PI_DELAY As String = "Delay"
    ''' <summary>
    ''' Delay is a String so that an empty value can be shown and entered. Subclasses are expected
    ''' to check input with ProcessInputString.
    ''' </summary>
    Public MustOverride Property Delay As String

    Public Const PI_DELAY_NUMBER As String = "DelayNumber"
    Public MustOverride Property DelayNumber As String

    ''' <summary>
    ''' Parses delay input. Empty or null input is accepted and gives NaN, which stands for no
    ''' value. Text that fails to parse or is negative after flooring gives False, and output keeps
    ''' its previous value.
    ''' </summary>
    Protected Overloads Function ProcessInputString(ByVal value As String, ByRef output As Double) As Boolean

        Dim valid = False
        Dim d As Double = Double.NaN  'nan is interpreted as nothing

        If Not String.IsNullOrEmpty(value) Then

            valid = Double.TryParse(value, d)

            ' Floor runs before the sign check, so "2.7" becomes 2, "0.9" becomes 0, and "-0.5"
            ' becomes -1 and is rejected.
            d = Math.Floor(d)
            If d < 0 Then valid = False

        Else

            d = Double.NaN
            valid = True

        End If

        If valid Then

           ' Output is written only when the input is valid, so callers can pass their current
           ' value and keep it on rejection.
           output = d

        End If

        Return valid

    End Function

    Public Const PI_RING_ID As String = "RingID"
    Public Overridable ReadOnly Property RingID() As String
        Get
            If _ringEntity IsNot Nothing Then
                Return _ringEntity.Id
            Else
                Return String.Empty
            End If
        End Get
    End Property

    Public Const PI_HOLE_ID As String = "HoleID"
    Public Overridable ReadOnly Property HoleID() As String
        Get
            If _hole IsNot Nothing Then
                Return _hole.Id
            Else
                Return String.Empty
            End If
        End Get
    End Property

    Public Const PI_CHARGE_ID As String = "ChargeID"
    ''' <summary>
    ''' Shows the charge's From value. NaN means no charge is linked, so the cell shows blank rather
    ''' than zero.
    ''' </summary>
    Public Overridable ReadOnly Property ChargeID() As Double
        Get
            If _charge IsNot Nothing Then
                Return _charge.From
            Else
                Return Double.NaN
            End If
        End Get
    End Property

    Public Const PI_PRIMER_ID As String = "PrimerID"
    Public Overridable ReadOnly Property PrimerID() As Double
        Get
            ' NaN when no primer point is linked.
            If _primerPoint IsNot Nothing Then Return _primerPoint.CalculateComponentRelativeToHoleCollar() Else Return Double.NaN
        End Get
    End Property

    Public Const PI_HOLE_LENGTH As String = "HoleLength"
    Public Overridable ReadOnly Property HoleLength() As Double
        Get
            If _hole IsNot Nothing Then Return _hole.length Else Return Double.NaN
        End Get
    End Property

    Public Const PI_CHARGE_LENGTH As String = "ChargeLength"
    Public Overridable ReadOnly Property ChargeLength() As Double
        Get
            If _charge IsNot Nothing Then Return _charge.length Else Return Double.NaN
        End Get
    End Property

    Public Const PI_SLOT As String = "Slot"
    ''' <summary>
    ''' Only a slot hole whose ring entity, ring and slot are all set returns a slot ID. Every other
    ''' case returns an empty string.
    ''' </summary>
    Public Overridable ReadOnly Property Slot() As String
        Get
            If _hole IsNot Nothing Then
                If _hole.IsSlotHole Then
                    If _ringEntity IsNot Nothing Then
                        If _ringEntity.Ring IsNot Nothing Then
                            If _ringEntity.Ring.Slot IsNot Nothing Then
                                Return _ringEntity.Ring.Slot.Id
                            End If
                        End If
                    End If
                End If
            End If
            Return String.Empty
        End Get
    End Property

    Private statusv As String
    Public Const PI_STATUS As String = "Status"
    Public ReadOnly Property Status As String
        Get
            Return statusv
        End Get
    End Property

    Protected Sub UpdateStatus(ByVal newStatus As String)

        ' VB string comparison treats Nothing as equal to an empty string, so setting "" on a
        ' fresh row raises no notification.
        If newStatus <> statusv Then

            statusv = newStatus
            OnPropertyChanged(NameOf(Status))

        End If

    End Sub

    Public MustOverride ReadOnly Property Unavailable As Boolean

    Public MustOverride Sub RefreshRowStatus()

    ''' <summary>
    ''' Public entry point for a refresh. Only the status is recomputed here.
    ''' </summary>
    Public Sub RefreshRow()
        RefreshRowStatus()
    End Sub

End Class
