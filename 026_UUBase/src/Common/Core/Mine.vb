Imports System.ComponentModel
Imports System.IO

Namespace Common.Core

    ''' <summary>The names of the properties of the mine's locations and contacts that the forms bind to.</summary>
    Public Module MinePropertyIdentifiers
        ''' <summary>
        ''' These names serve both as keys into a record's text dictionary and as the names reported
        ''' in PropertyChanged.
        ''' </summary>
        Public Const PI_MINELEVEL As String = "MineLevel"
        Public Const PI_WORKPLACE As String = "WorkPlace"
        Public Const PI_DIVISION As String = "Division"
        Public Const PI_OREBODY As String = "OreBody"
        Public Const PI_PHONE As String = "Phone"
        Public Const PI_MOBILE As String = "Mobile"
        Public Const PI_FAX As String = "Fax"
        Public Const PI_EMAIL As String = "Email"
    End Module

    ''' <summary>The text fields of a mine's location or contact, kept by their property names.</summary>
    <Serializable>
    Public MustInherit Class MineRecord
        Implements INotifyPropertyChanged

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
        ''' <summary>
        ''' Holds each field's text under its property name. A name that was never set reads as
        ''' empty text.
        ''' </summary>
        Private ReadOnly _values As New Dictionary(Of String, String)

        Protected Function GetText(name As String) As String
            Dim v As String = Nothing
            Return If(_values.TryGetValue(name, v), v, String.Empty)
        End Function

        Protected Sub SetText(name As String, value As String)
            ' Nothing and empty text count as equal. Setting a value equal to the current one
            ' changes nothing and raises no event; for example, setting "" on an unset field adds
            ' no key.
            If GetText(name) = If(value, String.Empty) Then Return
            _values(name) = If(value, String.Empty)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(name))
        End Sub

        Public Property Name As String
            Get
                ' Name lives in the same dictionary, under Common.PI_NAME.
                Return GetText(Common.PI_NAME)
            End Get
            Set(value As String)
                SetText(Common.PI_NAME, value)
            End Set
        End Property
        ''' <summary>
        ''' The subclass's list decides which fields Write and Read store, the order they are stored
        ''' in, and which fields Equals compares.
        ''' </summary>
        Friend MustOverride ReadOnly Property FieldNames As String()

        ''' <summary>
        ''' Writes one string per field, in FieldNames order; an unset field is written as empty
        ''' text.
        ''' </summary>
        Friend Sub Write(writer As BinaryWriter)
            For Each f In FieldNames
                writer.Write(GetText(f))
            Next
        End Sub

        ''' <summary>
        ''' Stores straight into the dictionary, so reading raises no PropertyChanged.
        ''' </summary>
        Friend Sub Read(reader As BinaryReader)
            For Each f In FieldNames
                _values(f) = reader.ReadString()
            Next
        End Sub

        Public Overrides Function Equals(obj As Object) As Boolean
            Dim other = TryCast(obj, MineRecord)
            ' Records are equal only when they are of the same concrete type and every field in
            ' FieldNames has the same text.
            Return other IsNot Nothing AndAlso other.GetType() Is [GetType]() AndAlso FieldNames.All(Function(f) GetText(f) = other.GetText(f))
        End Function

        Public Overrides Function GetHashCode() As Integer
            ' Both subclasses list the name among their fields, so records that are equal also
            ' have equal names and equal hash codes.
            Return Name.GetHashCode()
        End Function

        Public Overrides Function ToString() As String
            Return Name
        End Function

    End Class

    ''' <summary>A place in a mine a project is made for.</summary>
    <Serializable>
    Public Class MineLocation
        Inherits MineRecord

        ''' <summary>
        ''' This order is also the order in which a location's fields are stored.
        ''' </summary>
        Private Shared ReadOnly Fields As String() = {Common.PI_NAME, PI_MINELEVEL, PI_WORKPLACE, PI_DIVISION, Common.PI_STOPE, PI_OREBODY}

        Friend Overrides ReadOnly Property FieldNames As String()
            Get
                Return Fields
            End Get
        End Property

        ''' <summary>
        ''' Each property of this class and of MineContact keeps its text in the shared dictionary
        ''' under its own constant.
        ''' </summary>
        Public Property MineLevel As String
            Get
                Return GetText(PI_MINELEVEL)
            End Get
            Set(value As String)
                SetText(PI_MINELEVEL, value)
            End Set
        End Property
        Public Property WorkPlace As String
            Get
                Return GetText(PI_WORKPLACE)
            End Get
            Set(value As String)
                SetText(PI_WORKPLACE, value)
            End Set
        End Property
        Public Property Division As String
            Get
                Return GetText(PI_DIVISION)
            End Get
            Set(value As String)
                SetText(PI_DIVISION, value)
            End Set
        End Property
        Public Property Stope As String
            Get
                Return GetText(Common.PI_STOPE)
            End Get
            Set(value As String)
                SetText(Common.PI_STOPE, value)
            End Set
        End Property
        Public Property OreBody As String
            Get
                Return GetText(PI_OREBODY)
            End Get
            Set(value As String)
                SetText(PI_OREBODY, value)
            End Set
        End Property

    End Class

    ''' <summary>A person to contact at a mine.</summary>
    <Serializable>
    Public Class MineContact
        Inherits MineRecord

        ''' <summary>
        ''' The title is stored before the name, in the order of this list.
        ''' </summary>
        Friend Shared ReadOnly ContactFields As String() = {Common.PI_COMMON_TITLE, Common.PI_NAME, PI_PHONE, PI_MOBILE, PI_FAX, PI_EMAIL}

        Friend Overrides ReadOnly Property FieldNames As String()
            Get
                Return ContactFields
            End Get
        End Property

        Public Property Title As String
            Get
                Return GetText(Common.PI_COMMON_TITLE)
            End Get
            Set(value As String)
                SetText(Common.PI_COMMON_TITLE, value)
            End Set
        End Property
        Public Property Phone As String
            Get
                Return GetText(PI_PHONE)
            End Get
            Set(value As String)
                SetText(PI_PHONE, value)
            End Set
        End Property
        Public Property Mobile As String
            Get
                Return GetText(PI_MOBILE)
            End Get
            Set(value As String)
                SetText(PI_MOBILE, value)
            End Set
        End Property
        Public Property Fax As String
            Get
                Return GetText(PI_FAX)
            End Get
            Set(value As String)
                SetText(PI_FAX, value)
            End Set
        End Property
        Public Property Email As String
            Get
                Return GetText(PI_EMAIL)
            End Get
            Set(value As String)
                SetText(PI_EMAIL, value)
            End Set
        End Property

    End Class

    ''' <summary>A mine of the database, with its locations and contacts.</summary>
    <Serializable>
    Public Class Mine
        Inherits CoreEntity

        Private _name As String = String.Empty
        Private _locations As New List(Of MineLocation)
        Private _contacts As New List(Of MineContact)
        Private _activeLocation As MineLocation

        ''' <summary>
        ''' The mine's number is the entity's UniqueID.
        ''' </summary>
        Public ReadOnly Property MineID As Integer
            Get
                Return UniqueID
            End Get
        End Property

        Public Property Name As String
            Get
                Return _name
            End Get
            Set(value As String)
                ' Nothing is stored as empty text.
                SetField(_name, If(value, String.Empty), NameOf(Name))
            End Set
        End Property

        ''' <summary>
        ''' The list is handed out as it stands, so callers change the mine's own locations. Adding
        ''' or removing entries raises no event.
        ''' </summary>
        Public ReadOnly Property Locations As List(Of MineLocation)
            Get
                Return _locations
            End Get
        End Property

        Public ReadOnly Property Contacts As List(Of MineContact)
            Get
                Return _contacts
            End Get
        End Property

        Public Property ActiveLocation As MineLocation
            Get
                Return _activeLocation
            End Get
            Set(value As MineLocation)
                ' The location is not checked against Locations. One that is not in the list is
                ' saved as -1 and comes back from reading as no active location.
                _activeLocation = value
                OnPropertyChanged(NameOf(ActiveLocation))
            End Set
        End Property

        ''' <summary>
        ''' Narrows the base class's copy to Mine.
        ''' </summary>
        Public Shadows Function Clone() As Mine
            Return DirectCast(MyBase.Clone(), Mine)
        End Function

        Protected Overrides Sub WriteFields(writer As BinaryWriter)
            writer.WriteText(_name)
            ' Layout after the name: the location count and each location, the contact count and
            ' each contact, then the active location's index.
            writer.Write(_locations.Count)
            For Each l In _locations
                l.Write(writer)
            Next
            writer.Write(_contacts.Count)
            For Each c In _contacts
                c.Write(writer)
            Next
            ' The active location is stored as its index in the list, or -1 when there is none.
            writer.Write(If(_activeLocation Is Nothing, -1, _locations.IndexOf(_activeLocation)))
        End Sub

        Protected Overrides Sub ReadFields(reader As BinaryReader, version As Integer)
            _name = reader.ReadString()
            ' Fresh lists replace the previous ones, so records that were held before are no
            ' longer part of the mine.
            _locations = New List(Of MineLocation)
            For i = 1 To reader.ReadInt32()
                Dim l As New MineLocation()
                l.Read(reader)
                _locations.Add(l)
            Next
            _contacts = New List(Of MineContact)
            For i = 1 To reader.ReadInt32()
                Dim c As New MineContact()
                c.Read(reader)
                _contacts.Add(c)
            Next
            Dim active = reader.ReadInt32()
            ' An index outside the read list gives Nothing. With two locations, for example, -1
            ' and 2 both leave no active location.
            _activeLocation = If(active >= 0 AndAlso active < _locations.Count, _locations(active), Nothing)
        End Sub

    End Class

    ''' <summary>A supplier of explosives and accessories.</summary>
    <Serializable>
    Public Class Supplier
        Inherits CoreEntity

        Private _name As String = String.Empty

        Public Property Name As String
            Get
                Return _name
            End Get
            Set(value As String)
                ' Nothing is stored as empty text.
                SetField(_name, If(value, String.Empty), NameOf(Name))
            End Set
        End Property

        ''' <summary>
        ''' Narrows the base class's copy to Supplier.
        ''' </summary>
        Public Shadows Function Clone() As Supplier
            Return DirectCast(MyBase.Clone(), Supplier)
        End Function

        Protected Overrides Sub WriteFields(writer As BinaryWriter)
            ' A supplier's stored data is only its name, which ReadFields reads back with
            ' ReadString.
            writer.WriteText(_name)
        End Sub

        Protected Overrides Sub ReadFields(reader As BinaryReader, version As Integer)
            _name = reader.ReadString()
        End Sub

    End Class

End Namespace
