''' <summary>
''' Edits the project's block model name and display settings, applying each change to the live
''' objects at once. The constructor saves the original name and a clone of the display parameters,
''' binds the controls straight to the project's display parameters, and fills the field combo with
''' one item per value description. The name box and the field combo write through their own change
''' handlers. When the form closes, the FormClosed handler checks the OK flag and, if it is unset,
''' copies the saved values back.
''' </summary>
Public Class BlockModelProperties2


    Private m_ModelName As String
    Private m_DisplayParameters As UUBase.Common.Core.BlockModelDisplayParameters
    Private m_BlockModel As UUBase.Common.Core.BlockModel
    Private m_OkPressed As Boolean

    ''' <summary>The project's block model and its display: edits go live; closing without OK puts the old ones back.</summary>
    Public Sub New(globalSettings As GlobalSettings)
        MyBase.New(globalSettings)
        InitializeComponent()
        m_BlockModel = ActiveProject.BlockModel
        m_ModelName = m_BlockModel.Id
        ' The clone is taken before any binding exists, so it holds the pre-edit values that
        ' FormIsClosing restores.
        m_DisplayParameters = ActiveProject.BlockModelDisplayParameters.Clone()
        txt_name.Text = m_ModelName
        Dim display = ActiveProject.BlockModelDisplayParameters
        ' OnPropertyChanged pushes each control change into the project straight away rather than
        ' on validation, which is why a non-OK close has to undo it.
        dbl_inset.DataBindings.Add("Value", display, NameOf(display.Inset), False, DataSourceUpdateMode.OnPropertyChanged)
        sw_inset_absolute.DataBindings.Add("Value", display, NameOf(display.InsetIsAbsolute), False, DataSourceUpdateMode.OnPropertyChanged)
        dbl_fill_opacity.DataBindings.Add("Value", display, NameOf(display.FillOpacity), False, DataSourceUpdateMode.OnPropertyChanged)
        dbl_line_opacity.DataBindings.Add("Value", display, NameOf(display.LineOpacity), False, DataSourceUpdateMode.OnPropertyChanged)
        sw_show_values.DataBindings.Add("Value", display, NameOf(display.ShowValues), False, DataSourceUpdateMode.OnPropertyChanged)
        PopulateFieldCombo()
        ' FormClosed runs for every close, including the Cancel button and the window's close box,
        ' so each of these reverts unless OK was pressed.
        AddHandler FormClosed, AddressOf FormIsClosing
    End Sub

    Public Sub cancelbuttonpressed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click

        Me.Close()

    End Sub
    Public Sub okbuttonpressed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ok.Click

        ' This must be set before Close, because the closing handler runs inside that call and
        ' reads the flag.
        m_OkPressed = True

        Me.Close()

    End Sub
    Public Sub FormIsClosing(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If Not m_OkPressed Then

            'The project property is automatically updated in real time through the property viewer.
            'So we put back the saved name and display parameters.

            m_BlockModel.Id = m_ModelName

            ActiveProject.BlockModelDisplayParameters.Inset = m_DisplayParameters.Inset
            ActiveProject.BlockModelDisplayParameters.InsetIsAbsolute = m_DisplayParameters.InsetIsAbsolute
            ActiveProject.BlockModelDisplayParameters.FillOpacity = m_DisplayParameters.FillOpacity
            ActiveProject.BlockModelDisplayParameters.LineOpacity = m_DisplayParameters.LineOpacity

            ActiveProject.BlockModelDisplayParameters.ShowValues = m_DisplayParameters.ShowValues
            ' BlockModelField is restored too, because the combo's handler changes it directly and
            ' has no binding.
            ActiveProject.BlockModelDisplayParameters.BlockModelField = m_DisplayParameters.BlockModelField

        End If

    End Sub
    Public Sub TextBoxName_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_name.TextChanged

        m_BlockModel.Id = txt_name.Text


    End Sub

    Public Sub SelectedField_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_field.SelectedValueChanged

        ' The Tag is the description's position from PopulateFieldCombo, so it maps straight to a
        ' field index.
        ActiveProject.BlockModelDisplayParameters.BlockModelField = CInt(CType(cbo_field.SelectedItem, DevComponents.DotNetBar.ButtonItem).Tag)

    End Sub

    Private Sub PopulateFieldCombo()
        Dim defs As New List(Of String)(m_BlockModel.ValueDescriptions)
        Dim i As Integer = 0
        For Each s As String In defs
            ' The position is counted, so duplicate descriptions each carry their own index.
            Dim n As Integer = i
            i += 1
            Dim b As New DevComponents.DotNetBar.ButtonItem(s, s)
            b.Tag = n
            cbo_field.Items.Add(b)
            ' For example, with descriptions "Grade" and "Density" and a field of 1, "Density" is
            ' selected. If no position matches, the combo is left with nothing selected.
            If n = ActiveProject.BlockModelDisplayParameters.BlockModelField Then cbo_field.SelectedItem = b
        Next
    End Sub

    Private Sub BlockModelProperties2_FormClosing(sender As Object, e As ComponentModel.CancelEventArgs)

    End Sub
End Class
