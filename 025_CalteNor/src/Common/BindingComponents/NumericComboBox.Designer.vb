Namespace Common.BindingComponents
  <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
  Partial Class NumericComboBox
    Inherits System.Windows.Forms.ComboBox

    '''<summary>
    ''' Designer requires dispose
    ''' </summary>
    '''<remarks></remarks>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
      Try
        If disposing AndAlso components IsNot Nothing Then
          components.Dispose()
        End If
      Finally
        MyBase.Dispose(disposing)
      End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    '''<summary>
    ''' Required by the designer.
    '''</summary>
    '''<remarks>Do not modify this with the code editor.</remarks>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
      components = New System.ComponentModel.Container()
    End Sub

  End Class
End Namespace
