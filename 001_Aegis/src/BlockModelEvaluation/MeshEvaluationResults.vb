' Holds the volume, tonnage, density and a name-to-value attribute map for one mesh evaluation,
' raises PropertyChanged when a value changes, and saves them to a versioned binary stream. Read
' and Write must keep the same field order: a version integer, three doubles, an attribute count,
' then each key followed by its value. Read assigns through the property setters, so loading a
' stream raises a change event for each value that differs from the one already held.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.IO
Imports calmeZo.Aegis.Base
Imports UUBase.Common.Math
Imports UUBase.Common.Core.Interfaces
Imports calmeZo.Utilities.Serialization.Binary

Namespace BlockModelEvaluation
''' <summary>
''' Ideally, the time/day would be recorded so that annual production could be computed.
''' </summary>
Public Class MeshEvaluationResults
    Implements IStreamable, INotifyPropertyChanged
    Public Property Volume As Double
        Get
            Return m_volume
        End Get
        Set(value As Double)
            ' If DoubleHelper finds the new value equal to the current one within 0.000001, the
            ' field is left as it is and no event fires. Tonnage and Density follow the same rule.
            If DoubleHelper.DoubleEquals(value, m_volume, 0.000001) Then Return
            m_volume = value
            OnPropertyChanged(PI_VOLUME)
        End Set
    End Property
    Private m_volume As Double
    Public Const PI_VOLUME As String = "Volume"
    Public Property Tonnage As Double
        Get
            Return m_tonnage
        End Get
        Set(value As Double)
            If DoubleHelper.DoubleEquals(value, m_tonnage, 0.000001) Then Return
            m_tonnage = value
            OnPropertyChanged(PI_TONNAGE)
        End Set
    End Property
    Private m_tonnage As Double
    Public Const PI_TONNAGE As String = "Tonnage"
    Public Property Density As Double
        Get
            Return m_density
        End Get
        Set(value As Double)
            If DoubleHelper.DoubleEquals(value, m_density, 0.000001) Then Return
            m_density = value
            OnPropertyChanged(PI_DENSITY)
        End Set
    End Property
    Private m_density As Double
    Public Const PI_DENSITY As String = "Density"
    ''' <summary>
    ''' These attributes will be used to override the user data values
    ''' when user data doesn't exist and attributes do exist.
    ''' The purpose of this feature is to extend evaluation results
    ''' for custom or cloud computations so their results get displayed
    ''' in the LV regardless of whether or not the mesh pivented is 
    ''' configured for computation.
    ''' </summary>
    Public Property Attributes As Dictionary(Of String, Double)
        Get
            Return m_attributes
        End Get
        Set(value As Dictionary(Of String, Double))
            ' The check compares references. Assigning the same dictionary instance again does
            ' nothing, and adding or removing entries in the held dictionary raises no event.
            If m_attributes Is value Then Return
            m_attributes = value
            OnPropertyChanged(PI_ATTRIBUTES)
        End Set
    End Property
    ''' <summary>
    ''' Holds Nothing until Attributes is assigned or Read runs.
    ''' </summary>
    Private m_attributes As Dictionary(Of String, Double)
    Public Const PI_ATTRIBUTES As String = "Attributes"
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Public, so code that edits the Attributes dictionary in place can raise the notification
    ''' itself.
    ''' </summary>
    Public Sub OnPropertyChanged(str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub
    ''' <summary>
    ''' Write puts this value at the start of the stream, and Read checks it.
    ''' </summary>
    Const VERSION = 1
    Public Sub Read(inputStream As Stream) Implements IStreamable.Read
        Dim reader As BinaryReader
        Dim file_version As Integer
        reader = New BinaryReader(inputStream)
        file_version = reader.ReadInt32()
        ' The stream's version is checked against VERSION before any field is read.
        VersionHelpers.CheckVersion(VERSION, file_version, Me.GetType.Name)

        With reader
            ' A stream version below 1 leaves every property untouched.
            If file_version >= 1 Then
                Volume = .ReadDouble

                Tonnage = .ReadDouble
                Density = .ReadDouble

                Dim attributes_count As Integer = reader.ReadInt32()
                ' Each Read replaces the dictionary with a new one instead of merging into it,
                ' which also raises the Attributes change event.
                Attributes = New Dictionary(Of String, Double)
                For index As Integer = 1 To attributes_count
                    Dim key As String = reader.ReadString
                    Dim value As Double = reader.ReadDouble
                    ' The value is read even when its key is skipped, so the stream stays aligned
                    ' for the next pair. A duplicate key makes Dictionary.Add throw.
                    If Not String.IsNullOrEmpty(key) Then Attributes.Add(key, value)
                Next
            End If
        End With
    End Sub
    Public Sub Write(outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version) Implements IStreamable.Write
        Dim writer As BinaryWriter
        writer = New BinaryWriter(outputStream)

        ' BinaryWriter writes each key as a length-prefixed string, which is the form Read's
        ' ReadString expects.
        writer.Write(VERSION)
        writer.Write(Volume)
        writer.Write(Tonnage)
        writer.Write(Density)

        ' The count goes before the pairs so that Read knows how many key/value pairs to read.
        writer.Write(Attributes.Count)
        For Each pos As KeyValuePair(Of String, Double) In Attributes
            writer.Write(pos.Key)
            writer.Write(pos.Value)
        Next
    End Sub
End Class

End Namespace
