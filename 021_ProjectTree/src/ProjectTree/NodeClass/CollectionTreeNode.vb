' Folder-style tree node whose text is the name passed to its constructor and whose status rolls
' up from its children. The Status getter walks the direct children and reports a warning as soon
' as any child does. ShowAllNodes and HideAllNodes both hand the node itself to one recursive
' helper. That helper walks the whole subtree depth first, setting Visible on each node that
' implements IVisibleChangeable.
Namespace ProjectTree.NodeClass
    Public Class CollectionTreeNode
        Inherits AbstractProjectTreeNode
        ''' <summary>
        ''' Protected so subclasses can read or replace the folder's text; Text returns it
        ''' unchanged.
        ''' </summary>
        Protected _name As String
        ''' <summary>
        ''' Group names of the context menu items; an item whose group differs from the one before it
        ''' starts a new section.
        ''' </summary>
        Public Const GROUP_SHOWHIDE As String = "ShowHide"
        Public Const GROUP_COLOUR As String = "Colour"
        Public Const GROUP_DELETE As String = "Delete"

        ''' <summary>
        ''' The name is the folder's text.
        ''' </summary>
        Public Sub New(ByVal name As String)
            _name = name
        End Sub
#Region "Overrides Implementation"
        Public Overrides ReadOnly Property AllowSelect() As Boolean
            Get
                Return True
            End Get
        End Property
        Public Overloads Overrides ReadOnly Property Status() As StatusTypes
            Get
                Dim vStatus As StatusTypes = StatusTypes.NoStatus
                ' Stops at the first child with WarningStatus; with no children, or none warning,
                ' the result stays NoStatus. Example: children with NoStatus, WarningStatus and
                ' NoStatus give WarningStatus, found at the second child.
                For Each t As AbstractProjectTreeNode In Me.Children
                    Select Case t.Status
                        Case AbstractProjectTreeNode.StatusTypes.WarningStatus
                            vStatus = StatusTypes.WarningStatus
                            Exit For
                        Case Else
                            vStatus = StatusTypes.NoStatus
                    End Select
                Next
                Return vStatus
            End Get
        End Property
        Public Overrides ReadOnly Property Text() As String
            Get
                Return _name
            End Get
        End Property
#End Region
        ''' <summary>
        ''' Overridable default of True; the visibility helper below does not consult it.
        ''' </summary>
        Public Overridable ReadOnly Property AllowSetVisible() As Boolean
            Get
                Return True
            End Get
        End Property
        Private Sub recursivelySetObjectsVisibility(ByVal node As AbstractProjectTreeNode, ByVal visible As Boolean)
            ' Each Do While (True) here ends in Exit Do, so every loop body runs exactly once. The
            ' node's own Visible is set before its children are visited, and nodes without
            ' IVisibleChangeable are still descended into.
            Do While (True)
                Select Case True
                    Case TypeOf node Is IVisibleChangeable
                        With DirectCast(node, IVisibleChangeable)
                            Do While (True)
                                .Visible = visible
                                Exit Do
                            Loop
                        End With
                End Select
                Select Case True
                    ' Select Case True takes the first matching branch, so a null or empty
                    ' Children list ends the recursion without evaluating Count on Nothing.
                    Case node.Children Is Nothing
                    Case node.Children.Count = 0
                    Case Else
                        Do
                            Do While (True)
                                For Each child As AbstractProjectTreeNode In node.Children
                                    recursivelySetObjectsVisibility(child, visible)
                                Next
                                Exit Do
                            Loop
                            Exit Do
                        Loop While (True)
                End Select
                Exit Do
            Loop
        End Sub
        Public Sub ShowAllNodes()
            recursivelySetObjectsVisibility(Me, True)
        End Sub
        Public Sub HideAllNodes()
            recursivelySetObjectsVisibility(Me, False)
        End Sub
    End Class
End Namespace
