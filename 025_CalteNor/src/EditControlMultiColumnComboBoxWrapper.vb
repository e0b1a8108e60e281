''' <summary>
''' When loading a multi column combo box, this comes into play.
''' Instead of passing in a list of values, pass in a list of these objects.
''' This will allow for arbitrary data to be randomly inserted into the combo box... e.g. ConnectorStyles and Connectors
''' </summary>
Public MustInherit Class AbstractMultiColumnComboBoxWrapper

    Public MustOverride Sub FormatDisplayValues(display_base_units As Boolean, displayed_digits As Integer,
                                                show_trailing_zeros As Boolean)

    ''' <summary>
    ''' Return an array of string where each element is a column in the combobox.
    ''' </summary>
    ''' <returns></returns>
    Public Shared Function GetColumns() As String()
        ' Shared members cannot be overridden. Each wrapper must declare its own with Shadows, and
        ' callers must use the concrete type, because calling through this base type throws.
        Throw New NotImplementedException
    End Function
    ''' <summary>
    ''' Return an array of string where each element is a column header in the combobox.
    ''' </summary>
    ''' <returns></returns>
    Public Shared Function GetColumnHeaders() As String()
        Throw New NotImplementedException
    End Function

    ''' <summary>
    ''' Return the property which will be returned and accessible to refrencing
    ''' </summary>
    ''' <returns></returns>
    Public Shared Function GetValueMember() As String
        Throw New NotImplementedException
    End Function
End Class
Public Class DetonatorMultiColumnComboBoxWrapper
    Inherits AbstractMultiColumnComboBoxWrapper

    Private _UnitSystem As Boolean
    Private _SelectedIndex As Integer
    Private _DisplayEE As Boolean

    Public Property Detonator As UUBase.Common.Core.Detonator

    ''' <summary>
    ''' These constants are binding names and must equal the property names. Renaming a property
    ''' means renaming its constant too.
    ''' </summary>
    Public Const PI_DETONATOR As String = "Detonator"

    Public Property ID As String
    Public Const PI_ID As String = "ID"


    Public Property DatabaseID As String
    Public Const PI_DATABASE_ID As String = "DatabaseID"

    Public Property Supplier As String
    Public Const PI_SUPPLIER As String = "Supplier"

    Public Property IsPyrotechnic As String
    Public Const PI_IS_PYROTECHNIC As String = "IsPyrotechnic"

    ''' <summary>
    ''' Update any of the stored properties which needs to give the correct string when the format item is selected...
    ''' </summary>
    ''' <param name="display_base_units"></param>
    ''' <param name="displayed_digits"></param>
    ''' <param name="show_trailing_zeros"></param>
    Public Overrides Sub FormatDisplayValues(ByVal display_base_units As Boolean, displayed_digits As Integer,
                                    show_trailing_zeros As Boolean)
        _UnitSystem = display_base_units
        _SelectedIndex = displayed_digits
        _DisplayEE = show_trailing_zeros
        ' Display strings are only rebuilt here, not when Detonator is assigned, so call this
        ' after setting or changing Detonator.
        CreateDisplayProperties()
    End Sub
    ''' <summary>
    ''' If the default value on the combo box changes, call this.   It will make sure that the display properties are automatically correct.
    ''' </summary>
    Private Sub CreateDisplayProperties()

        ' A missing detonator gives blank columns instead of throwing.
        If (Detonator Is Nothing) Then
            ID = String.Empty
            Supplier = String.Empty
            IsPyrotechnic = String.Empty
            DatabaseID = String.Empty
        Else
            ID = Detonator.ID
            DatabaseID = Detonator.DetonatorID
            Supplier = Detonator.ManufacturerName

            ' This uses localized yes and no text, not True or False.
            IsPyrotechnic = (If(Detonator.IsPyrotechnic, My.Resources.Global_Yes, My.Resources.Global_No))
        End If

    End Sub
    Public Shared Shadows Function GetColumns() As String()
        ' Headers are matched to columns by position, so entry i in GetColumnHeaders labels entry
        ' i here. Keep the two arrays in the same order.
        Return {PI_DATABASE_ID, PI_ID, PI_SUPPLIER, PI_IS_PYROTECHNIC}
    End Function
    Public Shared Shadows Function GetColumnHeaders() As String()
        Return {My.Resources.str_Name, My.Resources.str_ID1, My.Resources.str_Supplier, My.Resources.str_Type}
    End Function
    Public Shared Shadows Function GetValueMember() As String
        ' The value member is the Detonator property, so the combo box returns the detonator
        ' object itself rather than a display string.
        Return PI_DETONATOR
    End Function
End Class
''' <summary>
''' Generic Object Handler
''' </summary>
''' <remarks></remarks>
Public Class EditControlGenericMultiColumnObjectsComboBox
    Inherits DevComponents.DotNetBar.SuperGrid.GridComboBoxExEditControl
End Class

''' <summary>
''' A class which allows to pass in arguements unique to the underlying set of objects
''' </summary>
''' <remarks></remarks>
Public Class MultiColumnComboBoxInputArguments
    ''' <summary>
    ''' Unique Options for this multicolumn combo box, not the value type itself
    ''' </summary>
    ''' <remarks></remarks>
    Public Property Options As List(Of AbstractMultiColumnComboBoxWrapper)
    Public Property OptionsBaseType As Type
    ''' <summary>
    ''' What member of the generic wrapper should this combo box return
    ''' </summary>
    ''' <remarks></remarks>
    Public Property ValueMember As String
    ''' <summary>
    ''' What columns does this combo box have which are bound to the wrapper of choice
    ''' </summary>
    ''' <remarks></remarks>
    Public Property DropDownColumns As String
    ''' <summary>
    ''' On the combo box, what are the header names
    ''' </summary>
    ''' <remarks></remarks>
    Public Property DropDownColumnHeaders As String
    ''' <summary>
    ''' What is the width of the dropdown for combobox... if a value less, do the default calculated value
    ''' </summary>
    ''' <remarks></remarks>
    Public Property DropDownWidth As Integer
    ''' <summary>
    ''' Options is stored by reference, so later changes to the list show in the combo box
    ''' arguments.
    ''' </summary>
    Public Sub New(
                  options As List(Of AbstractMultiColumnComboBoxWrapper),
                  value_member As String,
                  drop_down_columns As String(),
                  drop_down_column_headers As String(),
                  drop_down_width As Integer,
                  options_base_type As Type
                  )
        Me.Options = options
        Me.ValueMember = value_member
        ' Names are joined with " , ", for example {"ID", "Supplier"} gives "ID , Supplier". An
        ' empty array gives an empty string and a null array throws.
        Me.DropDownColumns = String.Join(" , ", drop_down_columns)
        Me.DropDownColumnHeaders = String.Join(" , ", drop_down_column_headers)
        Me.DropDownWidth = drop_down_width
        OptionsBaseType = options_base_type
    End Sub
End Class
