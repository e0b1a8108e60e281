Imports System.ComponentModel
Imports UUBase.Common.Core.Interfaces

''' <summary>
''' Maps one item ID to one SVG icon and raises PropertyChanged whenever either value really
''' changes.
''' </summary>
Public Class SVGIconMapping
    Implements IBindableObject
    Implements INotifyPropertyChanged

    Private _itemID As String
    Public Const PI_ITEM_ID As String = "ItemID"

    Public Property ItemID() As String
        Get
            Return Me._itemID
        End Get
        Set(ByVal value As String)
            ' IDs are stored upper-cased, so "ab1" and "AB1" become the same value, and
            ' Nothing stays Nothing.
            Dim val As String = value?.ToUpperInvariant()
            SetProperty(Me._itemID, val, PI_ITEM_ID)
        End Set
    End Property

    Private _icon As UUBase.SVG.SVGStamp
    Public Const PI_ICON As String = "Icon"

    Public Property Icon() As UUBase.SVG.SVGStamp
        Get
            Return Me._icon
        End Get
        Set(ByVal value As UUBase.SVG.SVGStamp)
            SetProperty(Me._icon, value, PI_ICON)
        End Set
    End Property

    Public Sub Load(ByVal settings As IBindableObject) Implements IBindableObject.Load
        ' Loading from itself does nothing, and any object that is not an SVGIconMapping is
        ' ignored.
        If Not ReferenceEquals(Me, settings) Then

            Dim rs As SVGIconMapping = TryCast(settings, SVGIconMapping)

            If rs IsNot Nothing Then
                ItemID = rs.ItemID
                Icon = rs.Icon
            End If
        End If
    End Sub

    ''' <summary>
    ''' The interface clone returns the same copy as the typed Clone.
    ''' </summary>
    Public Function BindableObjectClone() As IBindableObject Implements IBindableObject.Clone
        Return Me.Clone()
    End Function

    Public Function Clone() As SVGIconMapping
        Dim s As New SVGIconMapping With {.ItemID = ItemID, .Icon = Icon}
        Return s
    End Function


    ''' <summary>
    ''' Event that indicates that a property of this object has changed.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Sets a property to a value.
    ''' </summary>
    ''' <typeparam name="T">The type of the property.</typeparam>
    ''' <param name="storage">The original value.</param>
    ''' <param name="value">The new value.</param>
    ''' <param name="propertyName">The name of the property.</param>
    Protected Function SetProperty(Of T)(ByRef storage As T, value As T, <System.Runtime.CompilerServices.CallerMemberName> Optional propertyName As String = Nothing) As Boolean

        ' Object.Equals handles Nothing on either side. An unchanged value returns False and
        ' raises no event, so setting "ab1" over "AB1" is silent.
        If Object.Equals(storage, value) Then
            Return False
        End If

        storage = value
        Me.OnPropertyChanged(propertyName)
        Return True
    End Function

    ''' <summary>
    ''' Raises an event indicating that a property of this object has changed.
    ''' </summary>
    ''' <param name="propertyName">The name of the changed property.</param>
    Protected Sub OnPropertyChanged(<System.Runtime.CompilerServices.CallerMemberName> Optional propertyName As String = Nothing)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

End Class
