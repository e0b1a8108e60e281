' Declares the designer-managed half of a Windows Forms dialog: its buttons, preview grid, tabbed
' panel, check boxes, text boxes, labels and enumeration combo box, plus private fields holding
' the dialog's export state. The class also declares that it implements INotifyPropertyChanged.
' Disposal releases the designer's component container before handing off to the base form.
Imports System.ComponentModel
Imports IREDES

Namespace UI
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class IREDESOutput
    Inherits System.Windows.Forms.Form
    Implements INotifyPropertyChanged

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods attach to these controls through Handles clauses, and assigning a
    ''' different control to one of these fields moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents BrowseForFolderButton As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents OutputPreviewGridControl As Stroma.Grid.GridControl
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblHoleStart As DevComponents.DotNetBar.LabelX
    Friend WithEvents SuperTabControlPanel3 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents SuperTabItem3 As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents chkIncludeTunnelProfile As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkIncludeSiteOptionData As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents txtDrift As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents txtSite As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents txtLevel As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents txtArea As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents txtStope As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX10 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX11 As DevComponents.DotNetBar.LabelX
    Friend WithEvents cmbHoleLineStart As CalteNor.EnumerationComboBox

#Region "Variables"

    ''' <summary>
    ''' At class level Dim declares a private field, so this and the other Dim fields have the same
    ''' visibility as the Private ones.
    ''' </summary>
    Dim _Stopes As List(Of Core.Stope)
    ''' <summary>
    ''' A BindingList raises ListChanged when items are added or removed, which a control bound to
    ''' it can use to refresh.
    ''' </summary>
    Dim _previewItems As BindingList(Of FileNamePreview)
    Private _ringTransformation As Core.Ring.Transformation
    Dim AegisProgramSettings As GlobalSettings
    Private _lastFileName As String
    Private _repeatedFilename As Boolean
    Private _isBlastholeExport As Boolean
    Private _prefix As String
    Private _suffix As String
    Private _includeNavHoles As Boolean
    Private _Drillhole As Core.Drill
    Private _includeAllSlots As Boolean
    Private _isFeedBackBlasthole As Boolean
    Private _transformation As Core.Ring.Transformation
    Private _isSurveyedExport As Boolean
    Private _convertToImperial As Boolean
    Private _rowIndex As Integer
    Private _targetHoleDiameter As Double
    Private _selectedCoordinateSystem As String
    Private _radialAxis As String
    Private _bottomAxis As String
    Private _unitOfMeasurement As String
    Private _isLoading As Boolean
    Private _outputFolder As String
    Private _isInitialised As Boolean

#End Region

    'Form overrides dispose to clean up the component list.
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The container is disposed only on an explicit Dispose call, where disposing is True,
            ' and only if the designer created it; during finalization other managed objects may
            ' already be gone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Because this sits in Finally, the base form's cleanup still runs even when disposing
            ' the container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
End Namespace
