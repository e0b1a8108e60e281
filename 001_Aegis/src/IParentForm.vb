''' <summary>
''' This interface is used when you need to communicate changes to a parent form.
''' </summary>
''' <remarks></remarks>
Public Interface IParentForm
    Inherits System.Windows.Forms.IWin32Window

#Region "Public Interface"
    ''' <summary>
    ''' Generally used to show a child form.
    ''' </summary>
    ''' <param name="child"></param>
    ''' <remarks></remarks>
    Sub ShowChildForm(ByVal child As ChildFormSuperClass)

    ''' <summary>
    ''' Generally used to focus the parent form a child window is subordinate to.
    ''' </summary>
    ''' <remarks></remarks>
    Sub focus()

    ''' <summary>
    ''' Generally used to set the focus back to a parent form.
    ''' </summary>
    ''' <remarks></remarks>
    Sub Save()

    ''' <summary>
    ''' Whether the parent's controls take input: a child form turns them off while it is open.
    ''' </summary>
    Property ControlsEnabled As Boolean

    ''' <summary>
    ''' The parent's bottom-right corner, near which some child forms place themselves.
    ''' </summary>
    ReadOnly Property BottomRight As System.Drawing.Point
#End Region

End Interface
