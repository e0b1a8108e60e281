' Generic tree node that wraps one entity exposing an ID and PropertyChanged. Assigning NodeObject
' moves the change subscription from the old entity to the new one, asks the root project to
' redraw this node and then calls Update. Text is built from the prefix and the entity's ID, so
' the node listens for ID changes and requests a redraw when one arrives.
Imports UUBase.Common
Imports System.ComponentModel

Namespace ProjectTree.NodeClass
	Public Class GenericProjectTreeNode(Of T As {UUBase.Common.Core.Interfaces.ICoreEntity, System.ComponentModel.INotifyPropertyChanged})
		Inherits AbstractProjectTreeNode
		Private _allowSelect As Boolean
		Private _enabled As Boolean = True
		Private _nodeObject As T
		Private _prefix As String
#Region "AbstractProjectTreeNode Implementation"
		Public Overrides ReadOnly Property AllowSelect() As Boolean
			Get
				Return _allowSelect
			End Get
		End Property
		Public Overrides ReadOnly Property Enabled() As Boolean
			Get
				Return _enabled
			End Get
        End Property
        Public Sub setEnabled(value As Boolean)
            _enabled = value
        End Sub
		Public Overrides ReadOnly Property Text() As String
			Get
				' Examples: prefix Rig and ID R1 give Rig.R1; an empty prefix with ID R1 gives R1;
				' prefix Rig with no object or a null ID gives Rig.
				If String.IsNullOrWhiteSpace(_prefix) AndAlso _nodeObject IsNot Nothing Then
					Return _nodeObject.ID
				Else
					If _nodeObject IsNot Nothing AndAlso _nodeObject.ID IsNot Nothing Then
						Return _prefix & "." & _nodeObject.ID
					Else
						Return _prefix
					End If
				End If
			End Get
        End Property
        Public Overloads Overrides ReadOnly Property Status() As StatusTypes
            Get
                Dim vStatus As StatusTypes
                Select Case True
                    ' A missing wrapped object is the only case flagged as a warning.
                    Case _nodeObject Is Nothing
                        vStatus = StatusTypes.WarningStatus
                    Case Else
                        vStatus = StatusTypes.NoStatus
                End Select
                Return vStatus
            End Get
        End Property
#End Region
		Public Sub New(ByVal prefix As String, ByVal instance As T, ByVal allowSelect As Boolean)
			' The prefix is set before NodeObject so that the redraw and Update triggered by the
			' setter already see it.
			Me._prefix = prefix
			Me.NodeObject = instance
			Me._allowSelect = allowSelect
		End Sub
		Public Property NodeObject() As T
			Get
				Return _nodeObject
			End Get
			Set(ByVal value As T)
				' Assigning an object equal to the current one does nothing. Assigning Nothing
				' always passes this test, so it unhooks any old object and still requests a
				' redraw when a root project is set, but skips Update.
				If value Is Nothing OrElse Not value.Equals(_nodeObject) Then
					If _nodeObject IsNot Nothing Then
						RemoveHandler _nodeObject.PropertyChanged, New PropertyChangedEventHandler(AddressOf blastObjectPropertyHandler)
					End If
					_nodeObject = value
					If _rootProject IsNot Nothing Then _rootProject.notifyTreeRedraw(Me)
					If _nodeObject IsNot Nothing Then
						If _nodeObject IsNot Nothing Then
							AddHandler _nodeObject.PropertyChanged, New PropertyChangedEventHandler(AddressOf blastObjectPropertyHandler)
						End If
						Me.Update()
					End If
				End If
			End Set
		End Property
		Public Sub blastObjectPropertyHandler(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
			If e.PropertyName = "ID" And Me._rootProject IsNot Nothing Then Me._rootProject.notifyTreeRedraw(Me)
		End Sub
	End Class
End Namespace
