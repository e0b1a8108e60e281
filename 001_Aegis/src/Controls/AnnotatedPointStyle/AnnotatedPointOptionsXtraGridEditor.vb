Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.CustomEditor
Imports calmeZo.GlobalResources
Imports PointOptions = Aegis.Settings.New_Project_Settings.Misc._Settings_Objects.PointRenderSettings.PointOptions

Namespace Controls.AnnotatedPointStyle
''' <summary>
''' The style cell of the point conditional style grid (PointConditionalStyleGrid): its value is a
''' PointOptions; the cell shows the overriding point style (override mode) and its button edits
''' the style of a copy of the options in an AnnotatedPointEditorPanel. OK puts the edited options
''' in the cell.
''' </summary>
Public Class AnnotatedPointOptionsXtraGridEditor
    Inherits UserControl
    Implements IAnyControlEdit

    ''' <summary>
    ''' The cell's value; it is Nothing when the grid hands the cell anything other than
    ''' PointOptions.
    ''' </summary>
    Private _options As PointOptions
    Private ReadOnly preview_style As New AnnotatedPointStylePreview() With {.Dock = DockStyle.Fill}
    Private ReadOnly btn_edit As New Button() With {.Dock = DockStyle.Right, .Width = 24, .Text = "..."}

    Public Event EditValueChanged As EventHandler Implements IAnyControlEdit.EditValueChanged

    ''' <summary>
    ''' The button is added last and docks to the right first; the preview then fills the space left
    ''' beside it.
    ''' </summary>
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
            ' TryCast turns any other value into Nothing instead of throwing, and that hides the
            ' preview.
            _options = TryCast(value, PointOptions)
            ' A preview is shown only in override mode and only when there is a style to show.
            ' Otherwise the preview is hidden and its old values stay unused.
            Dim is_preview = _options IsNot Nothing AndAlso _options.PointDisplayMode = PointOptions.DisplayMode.OverrideStyle AndAlso _options.OverriddenPointStyle IsNot Nothing
            If is_preview Then
                With _options.OverriddenPointStyle
                    preview_style.Color = .Color
                    preview_style.TextStyle = .TextStyle
                    preview_style.ScaleValue = .Scale
                    preview_style.SvgImage = .XmlData
                End With
            End If
            preview_style.Visible = is_preview
        End Set
    End Property

    ''' <summary>
    ''' Does nothing without an override style, since the panel has nothing to edit.
    ''' </summary>
    Private Sub OnEditStyle(sender As Object, e As EventArgs)
        If _options Is Nothing OrElse _options.OverriddenPointStyle Is Nothing Then Return
        ' The panel edits a clone, so Cancel, or closing the dialog, leaves the cell's options as
        ' they were.
        Dim edited As PointOptions = _options.Clone()
        Using option_panel As New AnnotatedPointEditorPanel
            option_panel.Setup(edited.OverriddenPointStyle)
            If XtraDialog.Show(New XtraDialogArgs(Nothing, Nothing, option_panel, Localizable.Common.str_edit_style, New DialogResult() {DialogResult.OK, DialogResult.Cancel}, 0, DefaultBoolean.Default, MessageBeepSound.None)) = DialogResult.OK Then
                ' Going through EditValue refreshes the preview. The setter itself raises no
                ' event, so the event is raised here to let the grid take the new value.
                EditValue = edited
                RaiseEvent EditValueChanged(Me, EventArgs.Empty)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' False, so the empty Draw below is not used to paint the cell when it is not being edited.
    ''' </summary>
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

    Public Sub Draw(cache As DevExpress.Utils.Drawing.GraphicsCache, viewInfo As AnyControlEditViewInfo) Implements IAnyControlEdit.Draw
    End Sub

    Public Sub SetupAsDrawControl() Implements IAnyControlEdit.SetupAsDrawControl
    End Sub

    Public Sub SetupAsEditControl() Implements IAnyControlEdit.SetupAsEditControl
    End Sub

    ''' <summary>
    ''' Asks for the control's current size, whatever the graphics.
    ''' </summary>
    Public Function CalcSize(graphics As Graphics) As Size Implements IAnyControlEdit.CalcSize
        Return Size
    End Function

    ''' <summary>
    ''' When not editing, the cell shows the name of the display mode, or nothing for a value that
    ''' is not PointOptions.
    ''' </summary>
    Public Function GetDisplayText(editValue As Object) As String Implements IAnyControlEdit.GetDisplayText
        Dim options = TryCast(editValue, PointOptions)
        Return If(options Is Nothing, String.Empty, options.PointDisplayMode.ToString())
    End Function

    ''' <summary>
    ''' No key is claimed, so the grid keeps its own handling of every key.
    ''' </summary>
    Public Function IsNeededKey(e As KeyEventArgs) As Boolean Implements IAnyControlEdit.IsNeededKey
        Return False
    End Function

    ''' <summary>
    ''' Any click may reach the control, so the edit button works inside the cell.
    ''' </summary>
    Public Function AllowClick(point As Point) As Boolean Implements IAnyControlEdit.AllowClick
        Return True
    End Function

End Class
End Namespace
