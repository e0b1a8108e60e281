Imports System.ComponentModel
Imports System.IO
Imports UUBase.Common.Core

Namespace RingGeneration

    ''' <summary>
    ''' What the parameter sets of ring generation share: change notices (also under the other names
    ''' a value is bound by), copies that carry no listeners, and the binary form they are saved in.
    ''' </summary>
    <Serializable>
    Public MustInherit Class GenerationParameters
        Implements INotifyPropertyChanged

        <NonSerialized> Private _propertyChanged As PropertyChangedEventHandler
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

        Protected Sub OnPropertyChanged(property_name As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(property_name))
        End Sub

        ''' <summary>Stores the value and, when it changed, reports it under its name and the other names it goes by.</summary>
        Protected Function SetField(Of T)(ByRef field As T, value As T, property_name As String, ParamArray other_names As String()) As Boolean
            If EqualityComparer(Of T).Default.Equals(field, value) Then Return False
            field = value
            OnPropertyChanged(property_name)
            For Each name In other_names
                OnPropertyChanged(name)
            Next
            Return True
        End Function

        ''' <summary>A field-by-field copy without the original's listeners.</summary>
        Protected Function CopyFields() As GenerationParameters
            Dim copy = DirectCast(MemberwiseClone(), GenerationParameters)
            copy._propertyChanged = Nothing
            Return copy
        End Function

        Protected Shared Sub WriteEntity(writer As BinaryWriter, entity As CoreEntity, version As calmeZo.Aegis.Base.Version)
            writer.Write(entity IsNot Nothing)
            ' BinaryWriter may buffer, so it is flushed before the entity writes straight to the
            ' base stream; this keeps the presence flag ahead of the entity's bytes.
            writer.Flush()
            If entity IsNot Nothing Then entity.Write(writer.BaseStream, version)
        End Sub

        Protected Shared Function ReadEntity(Of T As {CoreEntity, New})(reader As BinaryReader) As T
            If Not reader.ReadBoolean() Then Return Nothing
            Dim entity As New T()
            entity.Read(reader.BaseStream)
            Return entity
        End Function

        Protected Shared Function ReadVersion(reader As BinaryReader, newest As Integer, kind As String) As Integer
            Dim version = reader.ReadInt32()
            If version < 1 OrElse version > newest Then Throw New InvalidDataException(String.Format("{0} version {1} cannot be read.", kind, version))
            Return version
        End Function

        Protected Shared Function Degrees(radians As Double) As Double
            Return radians * 180.0 / System.Math.PI
        End Function

        Protected Shared Function Radians(degrees As Double) As Double
            Return degrees * System.Math.PI / 180.0
        End Function

    End Class

End Namespace
