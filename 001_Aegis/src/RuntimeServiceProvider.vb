Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Windows.Forms.Design

''' <summary>
''' What a type editor opened from the program (not from a property grid) asks its host for: the
''' editor service that shows its dialog or its drop-down, and a context with no instance or
''' property behind it. A report table opens its column editor through it.
''' </summary>
Public Class RuntimeServiceProvider
    Implements IServiceProvider, ITypeDescriptorContext, IWindowsFormsEditorService

    Private _dropDown As Form

    Public Function GetService(serviceType As Type) As Object Implements IServiceProvider.GetService
        If serviceType Is GetType(IWindowsFormsEditorService) OrElse serviceType Is GetType(ITypeDescriptorContext) Then Return Me
        Return Nothing
    End Function

    Public ReadOnly Property Container As IContainer Implements ITypeDescriptorContext.Container
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Instance As Object Implements ITypeDescriptorContext.Instance
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property PropertyDescriptor As PropertyDescriptor Implements ITypeDescriptorContext.PropertyDescriptor
        Get
            Return Nothing
        End Get
    End Property

    Public Function OnComponentChanging() As Boolean Implements ITypeDescriptorContext.OnComponentChanging
        Return True
    End Function

    Public Sub OnComponentChanged() Implements ITypeDescriptorContext.OnComponentChanged
    End Sub

    Public Function ShowDialog(dialog As Form) As DialogResult Implements IWindowsFormsEditorService.ShowDialog
        Return dialog.ShowDialog()
    End Function

    ''' <summary>Shows the editor's control in a small borderless window until CloseDropDown or the window loses the focus.</summary>
    Public Sub DropDownControl(control As Control) Implements IWindowsFormsEditorService.DropDownControl
        _dropDown = New Form With {.FormBorderStyle = FormBorderStyle.None, .ShowInTaskbar = False, .StartPosition = FormStartPosition.Manual,
                                   .Location = Cursor.Position, .ClientSize = control.Size}
        _dropDown.Controls.Add(control)
        control.Dock = DockStyle.Fill
        AddHandler _dropDown.Deactivate, Sub() CloseDropDown()
        _dropDown.ShowDialog()
        _dropDown.Controls.Remove(control)
        _dropDown.Dispose()
        _dropDown = Nothing
    End Sub

    Public Sub CloseDropDown() Implements IWindowsFormsEditorService.CloseDropDown
        If _dropDown IsNot Nothing Then _dropDown.Close()
    End Sub

End Class
