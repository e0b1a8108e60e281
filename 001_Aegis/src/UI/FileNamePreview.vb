' Builds the file name shown for a ring's output file from a prefix, the stope's name
' (optionally), the ring's name, a suffix and the ".xml" extension, and raises change
' notifications so a bound view can refresh. The constructor stores the stope and ring, then
' builds the first name through UpdateName. Setting Prefix or Suffix rebuilds Name in place, and
' the Name setter raises PropertyChanged only when the text really differs. Equality and hashing
' use only the Ring reference, so two previews of the same ring are equal whatever their names.
Imports System.ComponentModel

Imports IREDES.Core

Namespace UI

    Partial Public Class FileNamePreview
        Implements INotifyPropertyChanged
        Implements IEquatable(Of FileNamePreview)

#Region "Public Properties"

        ''' <summary>
        ''' A plain auto-property: changing it raises no event and does not rebuild Name, so the new
        ''' setting shows only after the next Prefix or Suffix change or UpdateName call.
        ''' </summary>
        Public Property IncludeStopeInName As Boolean

        Private _name As String
        Public Const PI_NAME As String = "Name"

        Public Property Name As String
            Get
                Return _name
            End Get
            Set(value As String)
                ' String.Compare is case-sensitive here and treats two Nothing values as equal, so
                ' changing "a" to "A" counts as a change, but setting the same text again raises
                ' no event.
                If String.Compare(_name, value) <> 0 Then
                    _name = value
                    OnPropertyChanged(NameOf(Name))
                End If
            End Set
        End Property

        Private _stope As Stope
        Public Const PI_STOPE As String = "Stope"

        Public ReadOnly Property Stope() As Stope
            Get
                Return _stope
            End Get
        End Property

        Public Const PI_STOPENAME As String = "StopeName"

        Public ReadOnly Property StopeName() As String
            Get
                ' Dereferences _stope, so a preview built with a null stope fails whenever the
                ' stope is included in the name.
                Return _stope.Name
            End Get
        End Property

        Private _ring As Ring
        Public Const PI_RING As String = "Ring"

        Public ReadOnly Property Ring() As Ring
            Get
                Return _ring
            End Get
        End Property

        Private _extension As String
        Public Const PI_EXTENSION As String = "Extension"

        Public ReadOnly Property Extension() As String
            Get
                Return _extension
            End Get
        End Property

        Private _prefix As String
        Public Const PI_PREFIX As String = "Prefix"

        Public Property Prefix() As String
            Get
                Return _prefix
            End Get
            Set(value As String)
                If String.Compare(_prefix, value) <> 0 Then
                    _prefix = value
                    If IncludeStopeInName Then
                        ' Uses value because _prefix already holds it. Name changes, and raises
                        ' its event, before Prefix raises its own. With prefix "P_", stope "S1"
                        ' and ring "R5", the result is "P_S1R5.xml".
                        Name = String.Format("{0}{1}{2}{3}{4}", value, StopeName, _ring.Name, _suffix, _extension)
                    Else
                        Name = String.Format("{0}{1}{2}{3}", value, _ring.Name, _suffix, _extension)
                    End If
                    OnPropertyChanged(NameOf(Prefix))
                End If
            End Set
        End Property

        Private _suffix As String
        Public Const PI_SUFFIX As String = "Suffix"

        Public Property Suffix() As String
            Get
                Return _suffix
            End Get
            Set(value As String)
                If String.Compare(_suffix, value) <> 0 Then
                    _suffix = value
                    If IncludeStopeInName Then
                        ' Mirrors the Prefix setter. Here the new suffix sits just before the
                        ' extension, for example "R5_v2.xml".
                        Name = String.Format("{0}{1}{2}{3}{4}", _prefix, StopeName, _ring.Name, value, _extension)
                    Else
                        Name = String.Format("{0}{1}{2}{3}", _prefix, _ring.Name, value, _extension)
                    End If
                    OnPropertyChanged(NameOf(Suffix))
                End If
            End Set
        End Property

#End Region

#Region "Constructors"

        Public Sub New(stope As Stope, ring As Ring)
            ' Defaults to leaving the stope out of the name.
            Me.New(stope, ring, False)
        End Sub

        ''' <summary>The preview of the ring's drill-plan file (an .xml file named after the ring, and its stope when asked).</summary>
        Public Sub New(stope As Stope, ring As Ring, includeStopeInName As Boolean)
            _stope = stope
            _ring = ring
            Me.IncludeStopeInName = includeStopeInName
            _extension = ".xml"
            _prefix = String.Empty
            ' With an empty prefix and suffix, the first name is just the ring name plus the
            ' extension, for example "R5.xml".
            _suffix = String.Empty
            UpdateName()
        End Sub

#End Region

#Region "Implements INotifyPropertyChanged"

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Protected Sub OnPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

#End Region

#Region "Public Methods"

        Public Overloads Function Equals(other As FileNamePreview) As Boolean Implements IEquatable(Of FileNamePreview).Equals
            If other Is Nothing Then
                Return False
            End If
            If Me Is other Then
                Return True
            End If
            ' Compares Ring by reference, so two distinct Ring objects with the same name are not
            ' equal.
            Return Me.Ring Is other.Ring
        End Function

        Public Overrides Function Equals(obj As Object) As Boolean
            If TypeOf obj Is FileNamePreview Then
                Return Equals(DirectCast(obj, FileNamePreview))
            End If
            If obj Is Nothing Then
                Return False
            End If
            Return False
        End Function

        Public Overrides Function GetHashCode() As Integer
            Dim hashCode = 0
            ' An XOR with 0 leaves the Ring's own hash, which agrees with Equals because equal
            ' previews share the same Ring.
            hashCode = hashCode Xor Ring.GetHashCode()
            Return hashCode
        End Function

        ''' <summary>Makes the name again from the prefix, the stope (when asked), the ring, the suffix and the extension.</summary>
        Public Sub UpdateName()
            If IncludeStopeInName Then
                Name = String.Format("{0}{1}{2}{3}{4}", _prefix, StopeName, _ring.Name, _suffix, _extension)
            Else
                Name = String.Format("{0}{1}{2}{3}", _prefix, _ring.Name, _suffix, _extension)
            End If
        End Sub

        Public Sub ResetName()
            ' Drops the prefix, stope, suffix and extension, but keeps _prefix and _suffix, so a
            ' later UpdateName restores the full name.
            Name = Ring.Name
        End Sub

#End Region

    End Class

End Namespace
