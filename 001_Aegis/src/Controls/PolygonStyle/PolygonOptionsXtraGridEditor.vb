Namespace Controls.PolygonStyle

''' <summary>
''' The polygon-options editor as the in-cell editor of the wireframe conditional-style grid: the
''' cell's value is the row's PolygonOptions, and every change made in the editor is the cell's new
''' value.
''' </summary>
Public Class PolygonOptionsXtraGridEditor
    Inherits PolygonOptionsEditor
    Implements DevExpress.XtraEditors.CustomEditor.IAnyControlEdit

    Public Event EditValueChanged As EventHandler Implements DevExpress.XtraEditors.CustomEditor.IAnyControlEdit.EditValueChanged

    ''' <summary>
    ''' Passes each change that the base editor reports on to the grid, which then takes the edited
    ''' options as the cell's value.
    ''' </summary>
    Private Sub OnPolygonOptionsChanged() Handles Me.PolygonOptionsChanged
        RaiseEvent EditValueChanged(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' The base editor's options object itself is the value, so edits change the row's options
    ''' directly rather than a copy.
    ''' </summary>
    Public Property EditValue As Object Implements DevExpress.XtraEditors.CustomEditor.IAnyControlEdit.EditValue
        Get
            Return PolygonOptions
        End Get
        Set(value As Object)
            ' Any value that is not PolygonOptions gives the base editor Nothing.
            PolygonOptions = TryCast(value, Global.Aegis.Settings.New_Project_Settings.Misc._Settings_Objects.WireframeRenderSettings.PolygonOptions)
        End Set
    End Property

    ''' <summary>The grid draws the cell itself while it is not being edited.</summary>
    Public ReadOnly Property SupportsDraw As Boolean Implements DevExpress.XtraEditors.CustomEditor.IAnyControlEdit.SupportsDraw
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property AllowBorder As Boolean Implements DevExpress.XtraEditors.CustomEditor.IAnyControlEdit.AllowBorder
        Get
            ' No border is drawn around the editor, unlike the point-options cell editor.
            Return False
        End Get
    End Property

    Public ReadOnly Property AllowBitmapCache As Boolean Implements DevExpress.XtraEditors.CustomEditor.IAnyControlEdit.AllowBitmapCache
        Get
            Return False
        End Get
    End Property

    Public Sub Draw(cache As DevExpress.Utils.Drawing.GraphicsCache, viewInfo As DevExpress.XtraEditors.CustomEditor.AnyControlEditViewInfo) Implements DevExpress.XtraEditors.CustomEditor.IAnyControlEdit.Draw
    End Sub

    Public Sub SetupAsDrawControl() Implements DevExpress.XtraEditors.CustomEditor.IAnyControlEdit.SetupAsDrawControl
    End Sub

    Public Sub SetupAsEditControl() Implements DevExpress.XtraEditors.CustomEditor.IAnyControlEdit.SetupAsEditControl
    End Sub

    ''' <summary>
    ''' Asks for the editor's current size, whatever the graphics.
    ''' </summary>
    Public Function CalcSize(graphics As System.Drawing.Graphics) As System.Drawing.Size Implements DevExpress.XtraEditors.CustomEditor.IAnyControlEdit.CalcSize
        Return Me.Size
    End Function

    Public Function GetDisplayText(editValue As Object) As String Implements DevExpress.XtraEditors.CustomEditor.IAnyControlEdit.GetDisplayText
        ' No text is shown for the cell, whatever its value.
        Return String.Empty
    End Function

    Public Function IsNeededKey(e As KeyEventArgs) As Boolean Implements DevExpress.XtraEditors.CustomEditor.IAnyControlEdit.IsNeededKey
        ' No key is claimed, so the grid keeps its own handling of every key.
        Return False
    End Function

    Public Function AllowClick(p As System.Drawing.Point) As Boolean Implements DevExpress.XtraEditors.CustomEditor.IAnyControlEdit.AllowClick
        ' Any click may reach the editor's own controls inside the cell.
        Return True
    End Function

End Class

End Namespace
