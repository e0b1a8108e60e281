Imports DevComponents.DotNetBar.Controls

''' <summary>
''' The program's combo box: a ComboBoxEx whose data items can be shown in columns in the drop-down
''' (DropDownColumns, DropDownColumnsHeaders) with a popup the user may resize.
''' </summary>
Public Class AegisComboBox
    Inherits ComboBoxEx

    ''' <summary>Lets the user resize the multi-column popup.</summary>
    Public Property EnablePopupResize As Boolean

    ''' <summary>Paints the box in its own BackColor.</summary>
    Public Property UseCustomBackColor As Boolean

End Class
