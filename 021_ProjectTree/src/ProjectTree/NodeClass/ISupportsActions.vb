' Contract for nodes that publish a list of context-menu actions, each described by the Action
' structure. Action is a value type, so an item read from Actions is a copy. The short constructor
' enables the action. Neither constructor sets GroupName, which stays Nothing unless assigned
' afterwards.
Namespace ProjectTree.NodeClass
	Public Interface ISupportsActions
		ReadOnly Property Actions() As IEnumerable(Of ISupportsActions.Action)
		Structure Action
			Public Property Checked() As Boolean
			Public Property Description() As String
			Public Property Image() As System.Drawing.Image
			Public Property Command() As String
			Public Property Enabled() As Boolean
			Public Property AllowMultiple() As Boolean
            Public Property GroupName() As String
			Public Sub New(ByVal Description As String, ByVal Command As String)
				Me.Description = Description
				Me.Command = Command
				Me.Enabled = True
			End Sub
			Public Sub New(ByVal Description As String, ByVal Command As String, ByVal checked As Boolean, ByVal Image As System.Drawing.Image, ByVal enabled As Boolean, ByVal allowMultiple As Boolean)
				Me.Description = Description
				Me.Command = Command
				Me.Checked = checked
				Me.Image = Image
				Me.Enabled = enabled
				Me.AllowMultiple = allowMultiple
			End Sub
		End Structure
	End Interface
End Namespace
