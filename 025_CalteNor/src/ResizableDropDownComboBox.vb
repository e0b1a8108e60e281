' Provides a combo box whose drop-down can be resized by the user and widened to fit its item
' texts. It also lets a caller pre-select an item in a list of ComboBoxDataView(Of Integer),
' matching either by value or by identification. After each data source change the selection is
' cleared, so binding does not pick the first item by itself. AdjustDropDownWidth should be called
' after DataSource and DisplayMember are set, since it reads both and only ever grows
' DropDownWidth.
Imports System.ComponentModel
Imports DevComponents.DotNetBar.Controls
Imports UUBase.Data.Core

<LicenseProvider(GetType(AegisControlLicenseProviderEx))> _
Public Class ResizableDropDownComboBox
    Inherits AegisComboBox

    Shared Sub New()
        LicenseManager.Validate(GetType(ResizableDropDownComboBox))
    End Sub

#Region " Member Variables "

    ''' <summary>
    ''' Defaults to True. The property setter applies side effects only when the value changes, so
    ''' the default state is never pushed through it at construction.
    ''' </summary>
    Private _EnableResizableDropDown As Boolean = True
#End Region

#Region "Initialization"

    Public Shadows Property EnableResizableDropDown() As Boolean
        Get
            Return _EnableResizableDropDown
        End Get
        Set(ByVal value As Boolean)
            If value <> _EnableResizableDropDown Then
                _EnableResizableDropDown = value
                ' When enabled, the drop-down shows a single column named after DisplayMember, or
                ' "DisplayValue" if none is set. Integral height is turned off so the popup can
                ' take any height. When disabled, the column and header lists are cleared.
                Me.EnablePopupResize = _EnableResizableDropDown
                If _EnableResizableDropDown Then
                    Me.DropDownColumns = DisplayMember
                    If String.IsNullOrWhiteSpace(DropDownColumns) Then
                        Me.DropDownColumns = "DisplayValue"
                    End If
                    Me.IntegralHeight = False
                Else
                    Me.DropDownColumns = String.Empty
                    Me.DropDownColumnsHeaders = String.Empty
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Does nothing unless DataSource is an enumerable of ComboBoxDataView(Of Integer). If no
    ''' item's Value equals the argument, the selection is left as it was. The first match wins.
    ''' </summary>
    Public Sub SetInitialSelectedID(value As Integer)
        If DataSource IsNot Nothing Then
            Dim datasources As IEnumerable(Of ComboBoxDataView(Of Integer)) = TryCast(DataSource, IEnumerable(Of ComboBoxDataView(Of Integer)))
            If datasources IsNot Nothing Then
                For Each viewitem As ComboBoxDataView(Of Integer) In datasources
                    If value = viewitem.Value Then
                        SelectedValue = viewitem.Value
                        Exit For
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' The caller's function compares each item's ID with obj, and the first item it accepts is
    ''' selected by its Value. A null function, a data source of another type, or no match leaves
    ''' the selection unchanged.
    ''' </summary>
    Public Sub SetInitialSelectedObject(Of T)(obj As T, equalFunc As Func(Of DisplayProviderIdentification, T, Boolean))
        If DataSource IsNot Nothing Then
            Dim datasources As IEnumerable(Of ComboBoxDataView(Of Integer)) = TryCast(DataSource, IEnumerable(Of ComboBoxDataView(Of Integer)))
            If datasources IsNot Nothing AndAlso equalFunc IsNot Nothing Then
                For Each viewitem As ComboBoxDataView(Of Integer) In datasources
                    If equalFunc(viewitem.ID, obj) Then
                        SelectedValue = viewitem.Value
                        Exit For
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hides the column headers of the multi-column drop-down when its control exists.
    ''' </summary>
    Private Sub MultiColumnComboBoxEx_HandleCreated(sender As Object, e As EventArgs)
        If MultiColumnDisplayControl IsNot Nothing Then
            MultiColumnDisplayControl.ColumnsVisible = False
        End If
    End Sub


#End Region

#Region " Overriden Methods "

    Protected Overrides Sub OnDataSourceChanged(ByVal e As EventArgs)
        ' We are setting the SelectedIndex = -1 here specifically because, initially when the form is loaded
        ' and we perform DataBinding on this control, the first item of the list is selected and this changes 
        ' the entity that is bound to the form (enclosing), eventhough we have not directly changed the value
        ' of the control. To avoid the enclosing form from saying that the entity is changed or it should 
        ' prompt to save the chages, we retain the current control value to database value.
        MyBase.OnDataSourceChanged(e)
        ' Cleared after the base call, because the base handling is what selects an item.
        SelectedIndex = -1
    End Sub

#End Region

#Region "Public Functions"

    ''' <summary>
    ''' Skipped in the designer, when resizing is disabled, or when there is no data source or
    ''' DisplayMember. DataSource is cast directly to IEnumerable, so it must be enumerable.
    ''' </summary>
    Public Sub AdjustDropDownWidth()
        If Not DesignMode Then
            If _EnableResizableDropDown AndAlso Me.DataSource IsNot Nothing Then

                If Not String.IsNullOrWhiteSpace(DisplayMember) Then
                    For Each DropdownItemValue As Object In CType(Me.DataSource, IEnumerable)
                        Dim StringValue As String = String.Empty
                        ' Each item's display property is looked up by name with case ignored.
                        ' Items without that property are skipped.
                        Dim DisplayProperty As System.ComponentModel.PropertyDescriptor = System.ComponentModel.TypeDescriptor.GetProperties(DropdownItemValue).Find(DisplayMember, True)
                        If DisplayProperty IsNot Nothing Then
                            StringValue = CType(DisplayProperty.GetValue(DropdownItemValue), String)
                            SetDropDownWidth(StringValue)
                        End If
                    Next
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Widens the drop-down to the measured text width plus a 10-pixel margin, and never shrinks
    ''' it. For example, text measuring 120 pixels against a DropDownWidth of 100 sets it to 130.
    ''' Text measuring 80 leaves it at 100.
    ''' </summary>
    Private Sub SetDropDownWidth(TextToDisplay As String)
        Dim StringSize As Size = TextRenderer.MeasureText(TextToDisplay, Font)
        Dim FullStringWidth As Integer = StringSize.Width
        If FullStringWidth + 10 > Me.DropDownWidth Then
            Me.DropDownWidth = FullStringWidth + 10
        End If
    End Sub

#End Region
End Class
