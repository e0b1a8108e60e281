Imports System.ComponentModel
Imports System.IO

Namespace Common.Core.Interfaces

    ''' <summary>A settings or entity object that views bind to: it reports its changes, copies itself
    ''' and takes over the values of another of its kind.</summary>
    Public Interface IBindableObject
        Inherits INotifyPropertyChanged
        Function Clone() As IBindableObject
        Sub Load(item As IBindableObject)
    End Interface

    ''' <summary>An entity that the database and the project list by its display ID.</summary>
    Public Interface ICoreEntity
        Property ID As String
    End Interface

    ''' <summary>An entity with a database number and a GUID that tell it apart from the others.</summary>
    Public Interface IUnique
        ReadOnly Property UniqueID As Integer
        ReadOnly Property GUID As Guid
    End Interface

    ''' <summary>An entity whose database number can be given anew (a copy, an import).</summary>
    Public Interface IModifyUnique
        Sub SetUniqueID(id As Integer)
        Sub NewGUID()
    End Interface

    ''' <summary>An entity that knows whether it changed since it was last saved.</summary>
    Public Interface IDirty
        Property IsDirty As Boolean
    End Interface

    ''' <summary>An object that writes itself to a binary stream and reads itself back.</summary>
    Public Interface IStreamable
        Sub Write(outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        Sub Read(inputStream As Stream)
    End Interface

    ''' <summary>Saved parameters that the user may restore by name.</summary>
    Public Interface IRestorableDataTransferObject
        ''' <summary>The name it is listed and restored by; renaming the saved parameters sets it.</summary>
        Property Name As String
    End Interface

End Namespace
