' Fixed leaf node labelled Costs Applied, always selectable, with no status of its own. It
' declares itself deletable, but its Delete overloads have no body here and are Overridable, so
' removal behaviour comes from a subclass.
Namespace ProjectTree.NodeClass
    Public Class CostsAppliedProjectTreeNode
        Inherits AbstractProjectTreeNode
        Implements IDeleteable
#Region "AbstractProjectTreeNode Implementation"
        Public Overrides ReadOnly Property Status() As StatusTypes
            Get
                Return StatusTypes.NoStatus
            End Get
        End Property
        Public Overrides ReadOnly Property Text() As String
            Get
                Return "Costs Applied"
            End Get
        End Property
        Public Overrides ReadOnly Property AllowSelect() As Boolean
            Get
                Return True
            End Get
        End Property
        ''' <summary>
        ''' Overridable so a subclass can return False and withhold deletion.
        ''' </summary>
        Public Overridable ReadOnly Property AllowDelete() As Boolean Implements IDeleteable.AllowDelete
            Get
                Return True
            End Get
        End Property
        Public Overridable Sub Delete() Implements IDeleteable.Delete
        End Sub
        Public Overridable Sub Delete(ByVal confirm_delete As Boolean) Implements IDeleteable.Delete
        End Sub
#End Region
    End Class
End Namespace
