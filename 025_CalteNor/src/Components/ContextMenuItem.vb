Imports DevComponents.DotNetBar

Namespace Components
    ''' <summary>
    ''' An entry of a context menu, written in the font of the context menu bar that shows it. Its
    ''' GroupName puts it among its group; entries of no other group stand in the common one.
    ''' </summary>
    Public Class ContextMenuItem
        Inherits ButtonItem

        Public Sub New(ByVal bar As ContextMenuBar, ByVal text As String)
            MyBase.New(String.Empty, text)
            If bar IsNot Nothing Then Font = bar.Font
        End Sub

        Public Sub New(ByVal bar As ContextMenuBar, ByVal text As String, ByVal image As Image)
            Me.New(bar, text)
            Me.Image = image
        End Sub

        Public Property GroupName As String = My.Resources.Strings.str_Common

    End Class

    ''' <summary>
    ''' A label among the entries of a context menu: a caption (True) stands right-aligned before
    ''' the entry it names, any other label left-aligned after it.
    ''' </summary>
    Public Class ContextLabelItem
        Inherits LabelItem

        Public Sub New(ByVal isCaption As Boolean)
            TextAlignment = If(isCaption, StringAlignment.Far, StringAlignment.Near)
        End Sub

    End Class

    ''' <summary>
    ''' A combo box among the entries of a context menu that also takes a typed text; its items
    ''' show their Text.
    ''' </summary>
    Public Class EditableComboContextMenuItem
        Inherits ComboBoxItem

        Public Sub New()
            DropDownStyle = ComboBoxStyle.DropDown
            ComboBoxEx.DisplayMember = "Text"
        End Sub

    End Class
End Namespace
