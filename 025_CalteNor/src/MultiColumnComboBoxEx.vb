' Extends the combo box so that its multi-column drop-down keeps a remembered width and height. On
' handle creation, the drop-down is sized from the two stored values, and the control then
' subscribes to the drop-down's size changes. Later resizes are copied back into the same fields,
' so the two sizes always move together. A separate handler makes each data column auto-size to
' fit its header.
Imports System.ComponentModel
Imports DevComponents.DotNetBar.Controls

<LicenseProvider(GetType(AegisControlLicenseProviderEx))> _
Public Class MultiColumnComboBoxEx
    Inherits AegisComboBox

    Shared Sub New()
        LicenseManager.Validate(GetType(MultiColumnComboBoxEx))
    End Sub

#Region " Member Variables "

    Private _DropDownBoxWidth As Integer
    Private _DropDownBoxHeight As Integer

#End Region

#Region " Properties "

    ''' <summary>
    ''' Only stores the width; setting it does not resize an open drop-down. The size is applied
    ''' when the handle is created.
    ''' </summary>
    Public Property DropDownBoxWidth As Integer
        Get
            Return _DropDownBoxWidth
        End Get
        Set(value As Integer)
            If _DropDownBoxWidth <> value Then
                _DropDownBoxWidth = value
            End If
        End Set
    End Property

    Public Property DropDownBoxHeight As Integer
        Get
            Return _DropDownBoxHeight
        End Get
        Set(value As Integer)
            If _DropDownBoxHeight <> value Then
                _DropDownBoxHeight = value
            End If
        End Set
    End Property

#End Region

#Region " Event Handlers "

    ''' <summary>
    ''' Turns on auto-sizing for the column header supplied by the event, with the header text as a
    ''' minimum, so columns are not narrower than their titles.
    ''' </summary>
    Private Sub HandleDataColumn(sender As Object, e As DataColumnEventArgs)
        Dim columnHeader As DevComponents.AdvTree.ColumnHeader = e.ColumnHeader
        columnHeader.Width.AutoSize = True
        columnHeader.Width.AutoSizeMinHeader = True
    End Sub

    ''' <summary>
    ''' A null check is needed because the drop-down control may not exist yet. When it is null, the
    ''' stored sizes are not applied and no resize tracking is attached.
    ''' </summary>
    Private Sub MultiColumnComboBoxEx_HandleCreated(sender As Object, e As EventArgs)
        If MultiColumnDisplayControl IsNot Nothing Then
            MultiColumnDisplayControl.Width = DropDownBoxWidth
            MultiColumnDisplayControl.Height = DropDownBoxHeight
            ' The size-change subscription is added only after the initial sizes are assigned, so
            ' that applying them does not echo back into the fields as a change.
            AddHandler MultiColumnDisplayControl.SizeChanged, AddressOf MultiColumnComboBoxEx_SizeChanged
        End If
    End Sub

    ''' <summary>
    ''' Copies the current size of the drop-down back into the properties. The next handle creation
    ''' then reuses the size the user last left it at.
    ''' </summary>
    Private Sub MultiColumnComboBoxEx_SizeChanged(sender As Object, e As EventArgs)
        DropDownBoxWidth = MultiColumnDisplayControl.Width
        DropDownBoxHeight = MultiColumnDisplayControl.Height
    End Sub

#End Region
End Class
