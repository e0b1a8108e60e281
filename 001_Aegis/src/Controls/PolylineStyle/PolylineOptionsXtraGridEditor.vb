Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.CustomEditor
Imports calmeZo.GlobalResources
Imports PolylineOptions = Aegis.Settings.New_Project_Settings.Misc._Settings_Objects.WireframeRenderSettings.PolylineOptions

Namespace Controls.PolylineStyle
''' <summary>
''' The style cell of the polyline conditional style grid (PolylineConditionalStyleGrid): its value
''' is a PolylineOptions; the cell shows the overriding line style (override mode) and its button
''' edits a copy of the options in a PolylineOptionsEditorPanel, as PolygonOptionsEditor does for
''' polygons. OK puts the edited options in the cell.
''' </summary>
Public Class PolylineOptionsXtraGridEditor
    Inherits UserControl
    Implements IAnyControlEdit

    ''' <summary>
    ''' Holds the cell's value. It becomes Nothing whenever EditValue is set to anything other than
    ''' a PolylineOptions, which hides the preview and makes the edit button do nothing.
    ''' </summary>
    Private _options As PolylineOptions
    Private ReadOnly preview_style As New PolylineStylePreview() With {.Dock = DockStyle.Fill}
    Private ReadOnly btn_edit As New Button() With {.Dock = DockStyle.Right, .Width = 24, .Text = "..."}

    Public Event EditValueChanged As EventHandler Implements IAnyControlEdit.EditValueChanged

    Public Sub New()
        Controls.Add(preview_style)
        Controls.Add(btn_edit)
        AddHandler btn_edit.Click, AddressOf OnEditStyle
    End Sub

    Public Property EditValue As Object Implements IAnyControlEdit.EditValue
        Get
            Return _options
        End Get
        Set(value As Object)
            ' TryCast turns a wrong type or Nothing into Nothing instead of throwing.
            _options = TryCast(value, PolylineOptions)
            Dim is_preview = _options IsNot Nothing AndAlso _options.PolylineDisplayMode = PolylineOptions.DisplayMode.OverrideStyle
            ' The preview's style is updated only in override mode. In other modes it keeps its
            ' last style but is hidden, leaving just the button visible.
            If is_preview Then preview_style.Style = _options.OverriddenPolylineStyle
            preview_style.Visible = is_preview
        End Set
    End Property

    Private Sub OnEditStyle(sender As Object, e As EventArgs)
        If _options Is Nothing Then Return
        Using option_panel As New PolylineOptionsEditorPanel
            ' The panel edits a clone, so Cancel or closing the dialog leaves the cell's current
            ' options untouched.
            option_panel.Setup(_options.Clone)
            If XtraDialog.Show(New XtraDialogArgs(Nothing, Nothing, option_panel, Localizable.Common.str_edit_style, New DialogResult() {DialogResult.OK, DialogResult.Cancel}, 0, DefaultBoolean.Default, MessageBeepSound.None)) = DialogResult.OK Then
                ' Setting through EditValue rather than _options also refreshes the preview. The
                ' event that follows lets the grid pick up the new value.
                EditValue = option_panel.PolylineOptions
                RaiseEvent EditValueChanged(Me, EventArgs.Empty)
            End If
        End Using
    End Sub

    Public ReadOnly Property SupportsDraw As Boolean Implements IAnyControlEdit.SupportsDraw
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property AllowBorder As Boolean Implements IAnyControlEdit.AllowBorder
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property AllowBitmapCache As Boolean Implements IAnyControlEdit.AllowBitmapCache
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Draw and both Setup methods are empty; all rendering comes from the child preview and
    ''' button.
    ''' </summary>
    Public Sub Draw(cache As DevExpress.Utils.Drawing.GraphicsCache, viewInfo As AnyControlEditViewInfo) Implements IAnyControlEdit.Draw
    End Sub

    Public Sub SetupAsDrawControl() Implements IAnyControlEdit.SetupAsDrawControl
    End Sub

    Public Sub SetupAsEditControl() Implements IAnyControlEdit.SetupAsEditControl
    End Sub

    ''' <summary>
    ''' The size comes from the control's current Size; the graphics argument is not used for
    ''' measuring.
    ''' </summary>
    Public Function CalcSize(graphics As Graphics) As Size Implements IAnyControlEdit.CalcSize
        Return Size
    End Function

    ''' <summary>
    ''' The text is the display mode's enum name, for example "OverrideStyle", or an empty string
    ''' for a value that is not a PolylineOptions.
    ''' </summary>
    Public Function GetDisplayText(editValue As Object) As String Implements IAnyControlEdit.GetDisplayText
        Dim options = TryCast(editValue, PolylineOptions)
        Return If(options Is Nothing, String.Empty, options.PolylineDisplayMode.ToString())
    End Function

    ''' <summary>
    ''' No key is claimed by this editor.
    ''' </summary>
    Public Function IsNeededKey(e As KeyEventArgs) As Boolean Implements IAnyControlEdit.IsNeededKey
        Return False
    End Function

    ''' <summary>
    ''' A click at any point is accepted.
    ''' </summary>
    Public Function AllowClick(point As Point) As Boolean Implements IAnyControlEdit.AllowClick
        Return True
    End Function

End Class
End Namespace
