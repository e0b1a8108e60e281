' Defines DotNetBar ButtonItem subclasses for small table and clipboard toolbar buttons. Each
' class re-declares Image and Tooltip as plain pass-throughs to the base ButtonItem, marked Hidden
' so the Windows Forms designer does not write them into generated form code. The copy menu item
' re-raises the clicks of its two child ButtonItems as its own events, with itself as sender. The
' copy and clear items switch between a SuperTooltip popup and a plain tooltip through a
' UseSuperTooltip flag that acts only when its value changes.
Imports DevComponents.DotNetBar

''' <summary>
''' Behaves exactly as a ButtonItem except that its image and tooltip are not serialized by the
''' designer; the next three classes repeat this pattern verbatim.
''' </summary>
Public Class SmallPasteCellsTableButtonItem : Inherits ButtonItem

    ''' <summary>
    ''' Shadows, unlike Overrides, applies only when the item is reached through this type; a
    ''' ButtonItem reference goes straight to the base Image, which is the same storage, so both
    ''' views always agree.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Image As Image
        Get
            Return MyBase.Image
        End Get
        Set(ByVal value As Image)
            MyBase.Image = value
        End Set
    End Property

    ''' <summary>
    ''' Hidden makes the designer skip this property when generating code, so any tooltip has to be
    ''' assigned at run time.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Overrides Property Tooltip As String
        Get
            Return MyBase.Tooltip
        End Get
        Set(ByVal value As String)
            MyBase.Tooltip = value
        End Set
    End Property

End Class

Public Class SmallCopyCellsTableButtonItem : Inherits ButtonItem

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Image As Image
        Get
            Return MyBase.Image
        End Get
        Set(ByVal value As Image)
            MyBase.Image = value
        End Set
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Overrides Property Tooltip As String
        Get
            Return MyBase.Tooltip
        End Get
        Set(ByVal value As String)
            MyBase.Tooltip = value
        End Set
    End Property

End Class

Public Class SmallClearCellTableButtonItem : Inherits ButtonItem

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Image As Image
        Get
            Return MyBase.Image
        End Get
        Set(ByVal value As Image)
            MyBase.Image = value
        End Set
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Overrides Property Tooltip As String
        Get
            Return MyBase.Tooltip
        End Get
        Set(ByVal value As String)
            MyBase.Tooltip = value
        End Set
    End Property

End Class

Public Class SmallDeleteRowTableButtonItem : Inherits ButtonItem

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Image As Image
        Get
            Return MyBase.Image
        End Get
        Set(ByVal value As Image)
            MyBase.Image = value
        End Set
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Overrides Property Tooltip As String
        Get
            Return MyBase.Tooltip
        End Get
        Set(ByVal value As String)
            MyBase.Tooltip = value
        End Set
    End Property

End Class

''' <summary>
''' Same as the table items above, plus a Text override whose setter ignores assignments equal to
''' the current text.
''' </summary>
Public Class SmallAddRowTableButtonItem : Inherits ButtonItem

    <System.ComponentModel.DefaultValue("Clear")>
    Public Overrides Property Text As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            ' The shared String.Equals is ordinal and treats two Nothing values as equal, so
            ' assigning "Add" over "Add" or Nothing over Nothing never reaches the base setter,
            ' while "Add" over "add" does.
            If Not String.Equals(MyBase.Text, value) Then
                MyBase.Text = value
            End If
        End Set
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Image As Image
        Get
            Return MyBase.Image
        End Get
        Set(ByVal value As Image)
            MyBase.Image = value
        End Set
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Overrides Property Tooltip As String
        Get
            Return MyBase.Tooltip
        End Get
        Set(ByVal value As String)
            MyBase.Tooltip = value
        End Set
    End Property

End Class

''' <summary>
''' Copy button that owns two child items named for Excel and CSV copying and exposes their clicks
''' as its own events.
''' </summary>
Public Class SmallCopyMenuButtonItem : Inherits ButtonItem

    ''' <summary>
    ''' WithEvents binds the Handles clauses below whenever these fields are assigned, and assigning
    ''' a new item unhooks the handler from the previous one.
    ''' </summary>
    Private WithEvents btn_copy_excel As ButtonItem
    Private WithEvents btn_copy_csv As ButtonItem

    ''' <summary>
    ''' Shared by TooltipText and UseSuperTooltip; both call SetSuperTooltip on it with this item as
    ''' the target.
    ''' </summary>
    Private WithEvents SuperTooltip As SuperTooltip

    ''' <summary>
    ''' Write-only; it replaces the popup body with the given text but keeps the Copy title, the
    ''' clipboard image and the gray color, and it changes neither UseSuperTooltip nor the plain
    ''' Tooltip.
    ''' </summary>
    Public WriteOnly Property TooltipText As String
        Set(ByVal value As String)
            SuperTooltip.SetSuperTooltip(Me, New SuperTooltipInfo(My.Resources.UI_Strings.str_Copy, "", value, My.Resources.clipboard_copy_32x32, Nothing, eTooltipColor.Gray))
        End Set
    End Property

    <System.ComponentModel.DefaultValue("Copy")>
    Public Overrides Property Text As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            If Not String.Equals(MyBase.Text, value) Then
                MyBase.Text = value
            End If
        End Set
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Image As Image
        Get
            Return MyBase.Image
        End Get
        Set(ByVal value As Image)
            MyBase.Image = value
        End Set
    End Property

    <System.ComponentModel.DefaultValue(True)>
    Public Property UseSuperTooltip As Boolean
        Get
            Return _UseSuperTooltip
        End Get
        Set(ByVal value As Boolean)
            ' Because of this guard, setting the same value again does nothing, and the first
            ' assignment acts only if it differs from the field's initial False.
            If _UseSuperTooltip <> value Then
                _UseSuperTooltip = value
                ' True attaches the popup with the fixed copy description as its body and leaves
                ' the plain Tooltip as it was.
                If _UseSuperTooltip Then
                    'first set SuperTooltip
                    SuperTooltip.SetSuperTooltip(Me, New SuperTooltipInfo(My.Resources.UI_Strings.str_Copy, "", My.Resources.UI_Strings.str_Allows_the_user_to_copy_all_of_the_input, My.Resources.clipboard_copy_32x32, Nothing, eTooltipColor.Gray))
                Else
                    ' False detaches the popup by passing Nothing, then copies the same
                    ' description into the plain Tooltip so the item still shows hover text.
                    SuperTooltip.SetSuperTooltip(Me, Nothing)
                    Me.Tooltip = My.Resources.UI_Strings.str_Allows_the_user_to_copy_all_of_the_input
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' As a Boolean field this starts False, so assigning True is what first attaches the popup.
    ''' </summary>
    Private _UseSuperTooltip As Boolean

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Overrides Property Tooltip As String
        Set(ByVal value As String)
            MyBase.Tooltip = value
        End Set
        Get
            Return MyBase.Tooltip
        End Get
    End Property


    ''' <summary>
    ''' The sender is replaced with Me so subscribers see this menu item rather than the child
    ''' button, while the EventArgs pass through unchanged.
    ''' </summary>
    Public Event CopyExcelClick(ByVal sender As Object, ByVal e As EventArgs)
    Private Sub btn_copy_excel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_copy_excel.Click
        RaiseEvent CopyExcelClick(Me, e)
    End Sub
    ''' <summary>
    ''' Same forwarding for the CSV child.
    ''' </summary>
    Public Event CopyCSVClick(ByVal sender As Object, ByVal e As EventArgs)
    Private Sub btn_copy_csv_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_copy_csv.Click
        RaiseEvent CopyCSVClick(Me, e)
    End Sub
End Class

''' <summary>
''' Clear button whose tooltip body comes from the _TooltipText field instead of a fixed resource
''' string.
''' </summary>
Public Class SmallClearButtonItem : Inherits ButtonItem

    Private WithEvents SuperTooltip As SuperTooltip
    ''' <summary>
    ''' Read by both UseSuperTooltip branches only at the moment the flag changes, so later changes
    ''' to it do not update a tooltip that is already attached.
    ''' </summary>
    Private _TooltipText As String

    <System.ComponentModel.DefaultValue("Clear")>
    Public Overrides Property Text As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            If Not String.Equals(MyBase.Text, value) Then
                MyBase.Text = value
            End If
        End Set
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Image As Image
        Get
            Return MyBase.Image
        End Get
        Set(ByVal value As Image)
            MyBase.Image = value
        End Set
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Overrides Property Tooltip As String
        Get
            Return MyBase.Tooltip
        End Get
        Set(ByVal value As String)
            MyBase.Tooltip = value
        End Set
    End Property

    <System.ComponentModel.DefaultValue(False)>
    Public Property UseSuperTooltip As Boolean
        Get
            Return _UseSuperTooltip
        End Get
        Set(ByVal value As Boolean)
            ' Same change-guarded toggle as in the copy item, but with the Clear title and the
            ' erase image.
            If _UseSuperTooltip <> value Then
                _UseSuperTooltip = value
                If _UseSuperTooltip Then
                    'first set SuperTooltip
                    SuperTooltip.SetSuperTooltip(Me, New SuperTooltipInfo(My.Resources.UI_Strings.str_Clear, "", _TooltipText, My.Resources.erase_32x32, Nothing, eTooltipColor.Gray))
                Else
                    ' Detaches the popup, then falls back to the plain tooltip carrying the same
                    ' _TooltipText.
                    SuperTooltip.SetSuperTooltip(Me, Nothing)
                    Me.Tooltip = _TooltipText
                End If
            End If
        End Set
    End Property
    Private _UseSuperTooltip As Boolean

End Class
