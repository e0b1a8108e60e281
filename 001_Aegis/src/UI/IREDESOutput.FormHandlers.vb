' A WinForms dialog that gathers export options for the selected rings and writes them out when
' the user clicks OK. These options include the site/area/level/drift/stope names, the NAV label
' texts, the file prefix and suffix, the output folder and the coordinate transformation. Load
' copies the class's stored settings (DefaultPath, TransformCoordinates, FilePrefix and others)
' into the controls, and FormClosed copies the control state back into those same members. Between
' the two, the prefix and suffix handlers push text into every FileNamePreview in SelectedRings so
' the previews stay current. The transformation radio buttons record the chosen transformation and
' refresh the coordinate display. OK fixes the final file names and then outputs the rings.
Imports System.ComponentModel

Imports UUBase.Common.files

Namespace UI
Partial Public Class IREDESOutput
    Inherits System.Windows.Forms.Form
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Backed by LeftLabelName and mirrored into NAVRefLabelTextbox. The setter writes only when
    ''' String.Compare (case- and culture-sensitive) reports a difference, so re-assigning the same
    ''' text leaves the textbox untouched.
    ''' </summary>
    Public Property LeftNAVPointLabel() As String
        Get
            Return LeftLabelName
        End Get
        Set(value As String)
            If String.Compare(LeftLabelName, value) <> 0 Then
                LeftLabelName = value
                NAVRefLabelTextbox.Text = LeftLabelName
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as LeftNAVPointLabel, but stored in RightLabelName and shown in
    ''' NAVGradeLabelTextbox.
    ''' </summary>
    Public Property RightNAVPointLabel() As String
        Get
            Return RightLabelName
        End Get
        Set(value As String)
            If String.Compare(RightLabelName, value) <> 0 Then
                RightLabelName = value
                NAVGradeLabelTextbox.Text = value
            End If
        End Set
    End Property


    ''' <summary>
    ''' Has no backing field; the checkbox itself holds the value, so reads always reflect the
    ''' user's latest click.
    ''' </summary>
    Public Property IncludeTunnelProfile() As Boolean
        Get
            Return chkIncludeTunnelProfile.Checked
        End Get
        Set(value As Boolean)
            chkIncludeTunnelProfile.Checked = value
        End Set
    End Property

    Public Property IncludeSiteOptionData() As Boolean
        Get
            Return chkIncludeSiteOptionData.Checked
        End Get
        Set(value As Boolean)
            chkIncludeSiteOptionData.Checked = value
        End Set
    End Property


    ''' <summary>
    ''' Site, area, level and drift names read and write their textboxes directly, with no
    ''' placeholder handling.
    ''' </summary>
    Public Property SiteName() As String
        Get
            Return txtSite.Text
        End Get
        Set(value As String)
            txtSite.Text = value
        End Set
    End Property

    Public Property AreaName() As String
        Get
            Return txtArea.Text
        End Get
        Set(value As String)
            txtArea.Text = value
        End Set
    End Property

    Public Property LevelName() As String
        Get
            Return txtLevel.Text
        End Get
        Set(value As String)
            txtLevel.Text = value
        End Set
    End Property


    Public Property DriftName() As String
        Get
            Return txtDrift.Text
        End Get
        Set(value As String)
            txtDrift.Text = value
        End Set
    End Property

    ''' <summary>
    ''' The textbox shows the _StopeNameBlank placeholder instead of nothing. The getter turns that
    ''' placeholder back into String.Empty, so setting "" and then reading returns String.Empty
    ''' rather than the placeholder.
    ''' </summary>
    Public Property StopeName() As String
        Get
            If String.Equals(txtStope.Text, _StopeNameBlank) Then
                Return String.Empty
            Else
                Return txtStope.Text
            End If
        End Get
        Set(ByVal value As String)
            ' Both the placeholder itself and a null or empty value end up as the placeholder.
            ' Only other text is shown as given.
            If String.Equals(value, _StopeNameBlank) Then
                txtStope.Text = _StopeNameBlank
            ElseIf String.IsNullOrEmpty(value) Then
                txtStope.Text = _StopeNameBlank
            Else
                txtStope.Text = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Change notification for binding; OnPropertyChanged raises it with whatever property name the
    ''' caller passes.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Protected Sub OnPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub


    ''' <summary>
    ''' Pushes the stored settings into the controls when the form opens.
    ''' </summary>
    Private Sub IREDESOutput_Load(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Skipped in the designer so the settings members are not read at design time.
        If Me.DesignMode Then Exit Sub

        ' The output folder box is prefilled only with a DefaultPath that still exists on disk;
        ' otherwise it keeps its designer text.
        If Not (String.IsNullOrEmpty(DefaultPath)) AndAlso System.IO.Directory.Exists(DefaultPath) Then
            OutputFolderTextBox.Text = DefaultPath
        End If

        TransformCoordinatesCheckBox.Checked = TransformCoordinates
        ReferenceLineOriginRadioButton.Checked = UseReferenceLineIntersectionAsTransformationOrigin
        ' Set as the inverse of the reference-line button, so exactly one origin option is
        ' selected after load.
        DrillPivotOriginRadioButton.Checked = Not ReferenceLineOriginRadioButton.Checked
        SeparateSlotsCheckBox.Checked = Me.SeparateSlotHoles
        ckbIncludeSurveyed.Checked = IncludeSurveyed
        PrefixTextBox.Text = FilePrefix
        SuffixTextBox.Text = Me.FileSuffix
        cmbHoleLineStart.SelectedItem = HoleLineStart
        ' Runs last, after every control, including the hole-line start combo, holds its loaded
        ' value.
        Me.ToggleHoleLines()
    End Sub

    ''' <summary>
    ''' Writes control state back into the settings members so the next use of these members sees
    ''' the user's choices.
    ''' </summary>
    Private Sub IREDESOutput_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs)

        ' DefaultPath is replaced by the folder box text only when the current DefaultPath is
        ' non-empty and exists.
        If Not (String.IsNullOrEmpty(DefaultPath)) Then
            If System.IO.Directory.Exists(DefaultPath) Then
                DefaultPath = OutputFolderTextBox.Text
            End If
        End If

        TransformCoordinates = TransformCoordinatesCheckBox.Checked
        ' Ring coordinate-system editing is enabled exactly when coordinate transformation is
        ' checked.
        Me.AllowUserToEditRingCoordinateSystem = TransformCoordinatesCheckBox.Checked

        UseReferenceLineIntersectionAsTransformationOrigin = ReferenceLineOriginRadioButton.Checked

        Me.SeparateSlotHoles = Me.SeparateSlotsCheckBox.Checked
        Me.FilePrefix = PrefixTextBox.Text
        Me.FileSuffix = SuffixTextBox.Text

    End Sub

    Private Sub Cancel_Button_Click(sender As System.Object, e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    ''' <summary>
    ''' The result is set before any output work so that the caller sees OK after Close.
    ''' </summary>
    Private Sub OKButton_Click(sender As System.Object, e As System.EventArgs) Handles OKButton.Click
        DialogResult = System.Windows.Forms.DialogResult.OK

        ' The SetFilenames renaming happens only when imperial conversion is checked and
        ' rollbackOnOk is False; its result replaces SelectedRings before names are finalised.
        If Not rollbackOnOk AndAlso ConvertToImperialCheckBox.Checked Then
            SelectedRings = SetFilenames(SelectedRings)
        End If

        'Fix up the file names based on the options selected so the preview window is correct.
        Me.SetRingFileNames(SelectedRings, Me.SeparateSlotsCheckBox.Checked)
        ' OutputRings receives the same separate-slot flag as SetRingFileNames, so the written
        ' files match the names just set.
        OutputRings(SelectedRings, Me.SeparateSlotsCheckBox.Checked)

        Close()
    End Sub

    Private Sub BrowseOutputButton_Click(sender As Object, e As System.EventArgs)

        ' The folder dialog starts at DefaultPath if it exists, otherwise at the user's My
        ' Documents folder.
        Using folderDialog As New System.Windows.Forms.FolderBrowserDialog
            With folderDialog
                .Description = My.Resources.UI_Strings.str_Browse_to_the_output_folder
                If Not String.IsNullOrEmpty(Me.DefaultPath) AndAlso System.IO.Directory.Exists(Me.DefaultPath) Then
                    .SelectedPath = Me.DefaultPath
                Else
                    .SelectedPath = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
                End If
                .ShowNewFolderButton = True
            End With

            If folderDialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                Me.OutputFolderTextBox.Text = folderDialog.SelectedPath
            End If

            ' Runs whether or not the dialog was confirmed, so DefaultPath takes the dialog's
            ' SelectedPath either way. For example, with no valid DefaultPath and a cancel, it can
            ' become the My Documents start folder.
            Me.DefaultPath = folderDialog.SelectedPath
        End Using
    End Sub

    ''' <summary>
    ''' Fires on every keystroke and copies the whole prefix into each ring preview, so every
    ''' preview shares one prefix.
    ''' </summary>
    Private Sub PrefixTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrefixTextBox.TextChanged
        For Each rn As FileNamePreview In Me.SelectedRings
            rn.Prefix = Me.PrefixTextBox.Text
        Next rn
    End Sub

    ''' <summary>
    ''' Invalid file name characters are replaced with '_' rather than cancelling validation, so
    ''' focus can still leave the box. The replacement raises TextChanged again, which sends the
    ''' cleaned text to the previews.
    ''' </summary>
    Private Sub PrefixTextBox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)

        If Not Paths.IsFilenameStringValid(Me.PrefixTextBox.Text) Then
            Me.PrefixTextBox.Text = Paths.MakeSafeFilename(Me.PrefixTextBox.Text, "_"c)
        End If

    End Sub


    Private Sub SuffixTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SuffixTextBox.TextChanged
        For Each rn As FileNamePreview In Me.SelectedRings
            rn.Suffix = Me.SuffixTextBox.Text
        Next rn
    End Sub

    ''' <summary>
    ''' Same cleanup as the prefix: an invalid suffix is rewritten with '_' substitutions and then
    ''' reaches the previews through TextChanged.
    ''' </summary>
    Private Sub SuffixTextBox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles SuffixTextBox.Validating

        If Not Paths.IsFilenameStringValid(Me.SuffixTextBox.Text) Then
            Me.SuffixTextBox.Text = Paths.MakeSafeFilename(Me.SuffixTextBox.Text, "_"c)
        End If

    End Sub

    ''' <summary>
    ''' Keeps DefaultPath pointing at a usable folder. If DefaultPath is empty and the typed folder
    ''' exists, the typed folder is adopted. If DefaultPath no longer exists, an existing typed
    ''' folder whose full path differs replaces it. An existing DefaultPath is never changed here.
    ''' </summary>
    Private Sub OutputFolderTextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OutputFolderTextBox.TextChanged

        If String.IsNullOrEmpty(Me.DefaultPath) AndAlso System.IO.Directory.Exists(Me.OutputFolderTextBox.Text) Then
            Me.DefaultPath = Me.OutputFolderTextBox.Text
        ElseIf Not System.IO.Directory.Exists(DefaultPath) Then
            If System.IO.Directory.Exists(Me.OutputFolderTextBox.Text) AndAlso Not String.Compare(System.IO.Path.GetFullPath(Me.DefaultPath), System.IO.Path.GetFullPath(Me.OutputFolderTextBox.Text)) = 0 Then
                DefaultPath = OutputFolderTextBox.Text
            End If
        End If


        ' Hole-line controls are re-evaluated on every edit of the folder text.
        Me.ToggleHoleLines()

    End Sub

    ''' <summary>
    ''' Keeps the origin setting in sync while the form is open; FormClosed stores the same value
    ''' again on exit.
    ''' </summary>
    Private Sub Radio_ReflineOriginChecked(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReferenceLineOriginRadioButton.CheckedChanged
        UseReferenceLineIntersectionAsTransformationOrigin = ReferenceLineOriginRadioButton.Checked

    End Sub

    ''' <summary>
    ''' IncludeSurveyed is kept current here, which is why FormClosed does not copy this checkbox
    ''' back.
    ''' </summary>
    Private Sub _ckbIncludeSurveyed_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ckbIncludeSurveyed.CheckedChanged
        IncludeSurveyed = ckbIncludeSurveyed.Checked

    End Sub

    ''' <summary>
    ''' Each transformation radio button follows the same three steps: show the matching axis
    ''' diagram, record the transformation in _displayTransformation, then refresh the coordinate
    ''' display.
    ''' </summary>
    Private Sub XYLRadioButton_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles XYLRadioButton.CheckedChanged
        Me.CSPictureBox.Image = My.Resources.Resources.XYL
        Me._displayTransformation = IREDES.Core.Ring.Transformation.XYL
        Me.ToggleCoordinateDisplay()
    End Sub

    Private Sub XZLRadioButton_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles XZLRadioButton.CheckedChanged
        Me.CSPictureBox.Image = My.Resources.Resources.XZL
        Me._displayTransformation = IREDES.Core.Ring.Transformation.XZL
        Me.ToggleCoordinateDisplay()
    End Sub

    Private Sub YXLRadioButton_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles YXLRadioButton.CheckedChanged
        Me.CSPictureBox.Image = My.Resources.Resources.YXL
        Me._displayTransformation = IREDES.Core.Ring.Transformation.YXL
        Me.ToggleCoordinateDisplay()
    End Sub

    Private Sub YZLRadioButton_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles YZLRadioButton.CheckedChanged
        Me.CSPictureBox.Image = My.Resources.Resources.YZL
        Me._displayTransformation = IREDES.Core.Ring.Transformation.YZL
        Me.ToggleCoordinateDisplay()
    End Sub

    Private Sub ZXLRadioButton_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ZXLRadioButton.CheckedChanged
        Me.CSPictureBox.Image = My.Resources.Resources.ZXL
        Me._displayTransformation = IREDES.Core.Ring.Transformation.ZXL
        Me.ToggleCoordinateDisplay()
    End Sub

    Private Sub ZYLRadioButton_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ZYLRadioButton.CheckedChanged
        Me.CSPictureBox.Image = My.Resources.Resources.ZYL
        Me._displayTransformation = IREDES.Core.Ring.Transformation.ZYL
        Me.ToggleCoordinateDisplay()
    End Sub

    ''' <summary>
    ''' Handles ZminusXLRadioButton and selects the ZminusX transformation and diagram.
    ''' </summary>
    Private Sub ZmZRadioButton_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ZminusXLRadioButton.CheckedChanged
        Me.CSPictureBox.Image = My.Resources.Resources.ZminusX
        Me._displayTransformation = IREDES.Core.Ring.Transformation.ZminusX
        Me.ToggleCoordinateDisplay()
    End Sub

    ''' <summary>
    ''' The one right-handed option; otherwise identical to the other radio handlers.
    ''' </summary>
    Private Sub XYRRadioButton_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles XYRRadioButton.CheckedChanged
        Me.CSPictureBox.Image = My.Resources.Resources.XYR
        Me._displayTransformation = IREDES.Core.Ring.Transformation.XYR
        Me.ToggleCoordinateDisplay()
    End Sub
End Class
End Namespace
