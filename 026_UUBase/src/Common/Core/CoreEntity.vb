Imports System.ComponentModel
Imports System.IO
Imports UUBase.Common.Core.Interfaces

Namespace Common.Core

    ''' <summary>
    ''' What the database's entities (explosives, rocks, detonators, primers, drill rigs, mines,
    ''' suppliers) share: the display ID, the database number and GUID, the dirty flag, the change
    ''' notification, and the binary form that the database file, exports and copies are made of.
    ''' Two entities are Equal when their ID and written values are the same, whatever their
    ''' database number or GUID.
    ''' </summary>
    <Serializable>
    Public MustInherit Class CoreEntity
        Implements ICoreEntity, IUnique, IModifyUnique, IDirty, IStreamable, ICloneable, INotifyPropertyChanged

        Private _id As String = String.Empty
        Private _uniqueID As Integer
        Private _guid As Guid = Guid.NewGuid()

        <NonSerialized>
        Private _propertyChanged As PropertyChangedEventHandler

        Public Custom Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
            AddHandler(value As PropertyChangedEventHandler)
                _propertyChanged = CType([Delegate].Combine(_propertyChanged, value), PropertyChangedEventHandler)
            End AddHandler
            RemoveHandler(value As PropertyChangedEventHandler)
                _propertyChanged = CType([Delegate].Remove(_propertyChanged, value), PropertyChangedEventHandler)
            End RemoveHandler
            RaiseEvent(sender As Object, e As PropertyChangedEventArgs)
                If _propertyChanged IsNot Nothing Then _propertyChanged.Invoke(sender, e)
            End RaiseEvent
        End Event

        ''' <summary>Marks the entity changed and tells the bindings which property changed.</summary>
        Protected Sub OnPropertyChanged(propertyName As String)
            IsDirty = True
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>Sets a field and raises the change only when the value differs.</summary>
        Protected Function SetField(Of T)(ByRef field As T, value As T, propertyName As String) As Boolean
            If Object.Equals(field, value) Then Return False
            field = value
            OnPropertyChanged(propertyName)
            Return True
        End Function

        Public Property ID As String Implements ICoreEntity.ID
            Get
                Return _id
            End Get
            Set(value As String)
                SetField(_id, If(value, String.Empty), NameOf(ID))
            End Set
        End Property

        Public ReadOnly Property UniqueID As Integer Implements IUnique.UniqueID
            Get
                Return _uniqueID
            End Get
        End Property

        Public ReadOnly Property GUID As Guid Implements IUnique.GUID
            Get
                Return _guid
            End Get
        End Property

        Public Function GetUniqueID() As Integer
            Return _uniqueID
        End Function

        Public Sub SetUniqueID(id As Integer) Implements IModifyUnique.SetUniqueID
            _uniqueID = id
        End Sub

        Public Sub NewGUID() Implements IModifyUnique.NewGUID
            _guid = Guid.NewGuid()
        End Sub

        Public Property IsDirty As Boolean Implements IDirty.IsDirty

        ''' <summary>The values of the entity's own kind, after the identity that Write puts first.</summary>
        Protected MustOverride Sub WriteFields(writer As BinaryWriter)
        Protected MustOverride Sub ReadFields(reader As BinaryReader, version As Integer)

        ''' <summary>The version of the entity's own values that WriteFields writes.</summary>
        Protected Overridable ReadOnly Property FieldsVersion As Integer
            Get
                Return 1
            End Get
        End Property

        Public Sub Write(outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version) Implements IStreamable.Write
            Dim writer As New BinaryWriter(outputStream)
            writer.Write(FieldsVersion)
            writer.Write(_uniqueID)
            writer.Write(_guid.ToByteArray())
            writer.Write(_id)
            WriteFields(writer)
            writer.Flush()
        End Sub

        ''' <summary>Reads what Write wrote; a stream of a newer version than this build knows is refused.</summary>
        Public Sub Read(inputStream As Stream) Implements IStreamable.Read
            Dim reader As New BinaryReader(inputStream)
            Dim version As Integer = reader.ReadInt32()
            If version < 1 OrElse version > FieldsVersion Then
                Throw New InvalidDataException(String.Format("{0}: unknown version {1}.", [GetType]().Name, version))
            End If
            _uniqueID = reader.ReadInt32()
            _guid = New Guid(reader.ReadBytes(16))
            _id = reader.ReadString()
            ReadFields(reader, version)
            IsDirty = False
        End Sub

        ''' <summary>A copy through the binary form: same values, same database number and GUID.</summary>
        Public Overridable Function Clone() As Object Implements ICloneable.Clone
            Using ms As New MemoryStream()
                Write(ms, calmeZo.Aegis.Base.Version.MostRecent)
                ms.Position = 0
                Dim copy = DirectCast(Activator.CreateInstance([GetType]()), CoreEntity)
                copy.Read(ms)
                Return copy
            End Using
        End Function

        ''' <summary>The bytes of the ID and the entity's own values: what Equals compares.</summary>
        Private Function ContentBytes() As Byte()
            Using ms As New MemoryStream()
                Dim writer As New BinaryWriter(ms)
                writer.Write(_id)
                WriteFields(writer)
                writer.Flush()
                Return ms.ToArray()
            End Using
        End Function

        Public Overrides Function Equals(obj As Object) As Boolean
            If obj Is Me Then Return True
            If obj Is Nothing OrElse obj.GetType() IsNot [GetType]() Then Return False
            Return ContentBytes().SequenceEqual(DirectCast(obj, CoreEntity).ContentBytes())
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return [GetType]().GetHashCode()
        End Function

        Public Overrides Function ToString() As String
            Return _id
        End Function

    End Class

    ''' <summary>The binary writing and reading of the values the entities hold.</summary>
    Friend Module CoreStreamExtensions

        <Runtime.CompilerServices.Extension>
        Public Sub WriteText(writer As BinaryWriter, value As String)
            writer.Write(If(value, String.Empty))
        End Sub

        <Runtime.CompilerServices.Extension>
        Public Sub WriteColor(writer As BinaryWriter, value As Color)
            writer.Write(value.ToArgb())
        End Sub

        <Runtime.CompilerServices.Extension>
        Public Function ReadColor(reader As BinaryReader) As Color
            Return Color.FromArgb(reader.ReadInt32())
        End Function

        <Runtime.CompilerServices.Extension>
        Public Sub WriteDataSet(writer As BinaryWriter, data As DataStructures.AnnotatedDataSet)
            If data Is Nothing Then data = New DataStructures.AnnotatedDataSet()
            writer.WriteText(data.Description)
            writer.Write(data.DataValues.Count)
            For Each v In data.DataValues
                writer.Write(v.Value)
                writer.WriteText(v.Comment)
                writer.Write(v.Time.ToBinary())
            Next
        End Sub

        <Runtime.CompilerServices.Extension>
        Public Function ReadDataSet(reader As BinaryReader) As DataStructures.AnnotatedDataSet
            Dim data As New DataStructures.AnnotatedDataSet()
            data.Description = reader.ReadString()
            Dim n = reader.ReadInt32()
            For i = 1 To n
                Dim value = reader.ReadDouble()
                Dim comment = reader.ReadString()
                data.DataValues.Add(New DataStructures.AnnotatedDataValue(value, comment, DateTime.FromBinary(reader.ReadInt64())))
            Next
            Return data
        End Function

    End Module

End Namespace
