' A dialog in which the user ticks stopes and rings in a tree, sees the resulting output file
' names in a grid, and on OK writes one XML file per listed ring to a chosen folder. Construction
' fills the tree from the stope list and creates the FileNamePreviews binding list. The grid, the
' prefix and suffix boxes, the coordinate-system radio buttons and the origin option all read or
' update that list. Ticking tree nodes adds or removes preview records. The radio buttons stamp
' their settings onto rings already listed, and through Ring_CSType onto rings ticked later. OK
' calls RefreshPreview, which hands the list to ExportAllRings, and closing the form copies
' folder, prefix, suffix and transform choice back into the public properties for the caller to
' read.
Imports IREDES.Core
Imports System.ComponentModel
Imports System.IO
Imports DevComponents.DotNetBar.SuperGrid
Imports UUBase.Mesh
Imports System.Windows.Forms
Imports CalteNor.Common.BindingComponents
Imports CalteNor.Common.Components
Imports UUBase.Common.Math.Units
Imports UUBase.Common.Math.Geometry

Namespace UI
''' <summary>
''' Settings reach the form through its public properties before it is shown, are applied to the
''' controls in OnLoad, and are written back in OnFormClosed.
''' </summary>
Public Class IREDESQualityReportOutput
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Chains to the three-argument constructor first, so the tree, the grid columns and
    ''' FileNamePreviews exist before the boxes are filled. Setting PrefixTextBox.Text here fires
    ''' the prefix TextChanged handler, which walks the still-empty preview list. An output folder
    ''' that does not exist is ignored, and the box keeps its designer value.
    ''' </summary>
    Public Sub New(stopes As List(Of Stope), filenamePrefix As String, filenameSuffix As String, outputFolder As String, gradient_start_color As Drawing.Color, gradient_end_color As Drawing.Color)
        Me.New(stopes, gradient_start_color, gradient_end_color)

        PrefixTextBox.Text = filenamePrefix
        SuffixTextBox.Text = filenameSuffix

        If System.IO.Directory.Exists(outputFolder) Then
            OutputFolderTextBox.Text = outputFolder
        End If

    End Sub

    ''' <summary>
    ''' Set once by the constructor and read by PopulateListOfRings to build the tree.
    ''' </summary>
    Private Property StopeList As List(Of Stope)

    ''' <summary>
    ''' Seeds the output box in OnLoad and the browse dialog's starting folder. The browse dialog
    ''' replaces it, and on close it takes the box text only if it already named an existing folder.
    ''' </summary>
    Public Property DefaultPath As String

    ''' <summary>
    ''' Copied into the transformation-matrix checkbox on load and read back from it on close.
    ''' </summary>
    Public Property TransformCoordinates As Boolean

    Public Property SeparateSlotHoles As Boolean

    ''' <summary>
    ''' When left as Nothing, OnLoad keeps the prefix given to the constructor. On close it receives
    ''' whatever the prefix box holds.
    ''' </summary>
    Public Property FilePrefix As String

    Public Property FileSuffix As String

    Public Property IsMetric As Boolean

    Private m_Drill As Drill

    ''' <summary>
    ''' The value must not be Nothing, because its Manufacturer and Name are read at once into the
    ''' text boxes. The export builds its drill from those boxes, so user edits there win over this
    ''' object.
    ''' </summary>
    Public Property Drill As Drill
        Get
            Return m_Drill
        End Get
        Set(value As Drill)
            m_Drill = value
            Me.DrillManufacturerTextbox.Text = m_Drill.Manufacturer
            Me.DrillModelTextbox.Text = m_Drill.Name
        End Set
    End Property

    Private m_AllowUserToEditRingCoordinateSystem As Boolean

    ''' <summary>
    ''' If true, the user can modify which ring coordinate systems are used for the output.
    ''' </summary>
    Public Property AllowUserToEditRingCoordinateSystem As Boolean
        Get
            Return m_AllowUserToEditRingCoordinateSystem
        End Get
        Set(value As Boolean)
            m_AllowUserToEditRingCoordinateSystem = value
            ' Disabling the group box greys out all the coordinate-system radio buttons inside it.
            ' RingCoordinateConvention can still change the selection from code.
            Me.RingCoordinateSystemGroupbox.Enabled = m_AllowUserToEditRingCoordinateSystem
        End Set
    End Property

    Private m_RingCoordinateConvention As Ring.Transformation

    ''' <summary>
    ''' Setting this checks the matching radio button through SetRingConvention. That button's
    ''' CheckedChanged handler then updates Ring_CSType, the diagram and the records already listed.
    ''' </summary>
    Public Property RingCoordinateConvention As Ring.Transformation
        Get
            Return m_RingCoordinateConvention
        End Get
        Set(value As Ring.Transformation)
            m_RingCoordinateConvention = value
            SetRingConvention(m_RingCoordinateConvention)
        End Set
    End Property

    Private ReadOnly Property GetGeneratorName As String
        Get
            Return ""
        End Get
    End Property

    Private m_IncludeSurveyed As Boolean

    Public Property IncludeSurveyed As Boolean
        Get
            Return m_IncludeSurveyed
        End Get
        Set(value As Boolean)
            ' The early return on an unchanged value stops the setter and the checkbox handler
            ' from feeding each other.
            If value = m_IncludeSurveyed Then Return
            m_IncludeSurveyed = value
            Me.Ckb_IncludeSurveyed.Checked = m_IncludeSurveyed
        End Set
    End Property

    ''' <summary>
    ''' Created in CreateDefaultColumns and holds one record per ticked ring. It is both the grid's
    ''' data source and the list exported on OK.
    ''' </summary>
    Private FileNamePreviews As BindingList(Of FileNamePreview)

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Protected Sub OnPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

#Region "UI Events"

    Private Sub OnLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' A stored DefaultPath that still exists overrides any folder the six-argument constructor
        ' placed in the box.
        If Not String.IsNullOrEmpty(Me.DefaultPath) Then
            If Directory.Exists(Me.DefaultPath) Then
                Me.OutputFolderTextBox.Text = Me.DefaultPath
            End If
        End If

        'assign the user's settings
        Me.IncludeTransformationMatrixCheckBox.Checked = Me.TransformCoordinates

        ' Replaces the prefix passed to the constructor. When FilePrefix was never set, the box
        ' keeps that prefix.
        If Me.FilePrefix IsNot Nothing Then Me.PrefixTextBox.Text = Me.FilePrefix

        If Me.FileSuffix IsNot Nothing Then Me.SuffixTextBox.Text = Me.FileSuffix

        SetOKEnabledState()

    End Sub

    ''' <summary>
    ''' Runs however the form closes, OK or Cancel, so the caller can read the last prefix, suffix
    ''' and transform choice either way.
    ''' </summary>
    Private Sub OnFormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed

        'save the user's settings
        If Not String.IsNullOrEmpty((Me.DefaultPath)) Then
            ' DefaultPath is replaced with the box text only when it was already set to an
            ' existing folder. Otherwise it keeps its current value.
            If Directory.Exists(Me.DefaultPath) Then
                Me.DefaultPath = Me.OutputFolderTextBox.Text
            End If
        End If

        Me.TransformCoordinates = Me.IncludeTransformationMatrixCheckBox.Checked

        Me.FilePrefix = Me.PrefixTextBox.Text

        Me.FileSuffix = Me.SuffixTextBox.Text

    End Sub

    ''' <summary>
    ''' Cancel writes no files. Settings are still copied back by OnFormClosed.
    ''' </summary>
    Private Sub CancelButton_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click

        Me.DialogResult = DialogResult.Cancel

        Me.Close()

    End Sub

    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click

        ' The export runs synchronously before the form closes. RefreshPreview is told to use
        ' metric units, so ExportAllRings writes the files.
        Me.DialogResult = DialogResult.OK

        'Iterate through all rings and export them
        RefreshPreview(Me.FileNamePreviews, False)

        Me.Close()

    End Sub

    Private Sub BrowseForFolderButton_Click(sender As Object, e As EventArgs) Handles BrowseForFolderButton.Click

        Using FolderBrowserDialog1 As New FolderBrowserDialog
            With FolderBrowserDialog1
                ' The dialog opens on DefaultPath when it exists, and otherwise on My Documents.
                .Description = My.Resources.UI_Strings.str_Browse_to_the_output_folder

                'By default, select the default path. If that path no longer exists, select the MyDocuments special folder.
                If String.IsNullOrEmpty(Me.DefaultPath) OrElse Not Directory.Exists(Me.DefaultPath) Then
                    .SelectedPath = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
                Else
                    .SelectedPath = Me.DefaultPath
                End If

                .ShowNewFolderButton = True

            End With


            If FolderBrowserDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Me.OutputFolderTextBox.Text = FolderBrowserDialog1.SelectedPath

            End If

            ' DefaultPath takes the dialog's path even when the user cancels. In that case it is
            ' the folder the dialog opened on, so a missing DefaultPath becomes My Documents.
            Me.DefaultPath = FolderBrowserDialog1.SelectedPath
        End Using

    End Sub

    ''' <summary>
    ''' Runs on every keystroke, pushing the prefix into every listed record so the grid's file
    ''' names follow live. Records created later copy the box text in
    ''' CreateFileNamePreviewRecordForRing.
    ''' </summary>
    Private Sub SetFilePrefixes_Click(sender As Object, e As EventArgs) Handles PrefixTextBox.TextChanged
        For Each FilePreview As FileNamePreview In Me.FileNamePreviews
            FilePreview.Prefix = PrefixTextBox.Text
        Next
    End Sub

    Private Sub PrefixTextBox_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles PrefixTextBox.Validating
        ' Validating runs when focus leaves the box. A prefix with characters not allowed in file
        ' names is rewritten by MakeSafeFilename with '_' as the replacement. Assigning the new
        ' text re-fires TextChanged, so the records pick it up.
        If Not UUBase.Common.files.Paths.IsFilenameStringValid(PrefixTextBox.Text) Then
            PrefixTextBox.Text = UUBase.Common.files.Paths.MakeSafeFilename(PrefixTextBox.Text, "_"c)
        End If
    End Sub

    Private Sub SetFileSuffixes_Click(sender As Object, e As EventArgs) Handles SuffixTextBox.TextChanged
        ' Same as the prefix handler: every listed record takes the new suffix, and new records
        ' copy it on creation.
        For Each FilePreview As FileNamePreview In Me.FileNamePreviews
            FilePreview.Suffix = SuffixTextBox.Text
        Next
    End Sub

    Private Sub SuffixTextBox_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles SuffixTextBox.Validating
        ' Same clean-up as the prefix box, with '_' as the replacement character.
        If Not UUBase.Common.files.Paths.IsFilenameStringValid(SuffixTextBox.Text) Then
            SuffixTextBox.Text = UUBase.Common.files.Paths.MakeSafeFilename(SuffixTextBox.Text, "_"c)
        End If
    End Sub

    ''' <summary>
    ''' Only the folder box is wired here, because the OK button depends on an existing folder and
    ''' on the record count, not on prefix or suffix.
    ''' </summary>
    Private Sub PreviewDataFormattingChanged(sender As Object, e As EventArgs) Handles OutputFolderTextBox.TextChanged

        SetOKEnabledState()

    End Sub

    Private Sub ReferenceLineOriginRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles ReferenceLineOriginRadioButton.CheckedChanged
        ' The choice is applied to records already listed. TreeSetCheckBoxState reads this radio
        ' button again for rings ticked later.
        SetTransformationOriginToReferenceLine(Me.ReferenceLineOriginRadioButton.Checked)

    End Sub

    Private Sub Ckb_IncludeSurveyed_CheckedChanged(sender As Object, e As EventArgs) Handles Ckb_IncludeSurveyed.CheckedChanged
        ' The IncludeSurveyed setter's equality check ends the round trip back to this checkbox.
        Me.IncludeSurveyed = Me.Ckb_IncludeSurveyed.Checked

    End Sub

#End Region

#Region "User Interface Helper Functions"

    Private Sub XYLRadioButton_XYLRadioButton(sender As Object, e As EventArgs) Handles XYLRadioButton.CheckedChanged

        ' Each coordinate-system handler follows the same three steps. It stores the convention in
        ' Ring_CSType for rings ticked later, shows the matching diagram, and stamps the
        ' convention onto rings already in the list.
        Ring_CSType = Ring.Transformation.XYL

        Me.CSPictureBox.Image = My.Resources.XYL

        SetTransformationForAllPreviews(Ring_CSType)
    End Sub

    Private Sub XZLRadioButton_XZLRadioButton(sender As Object, e As EventArgs) Handles XZLRadioButton.CheckedChanged

        Ring_CSType = Ring.Transformation.XZL

        Me.CSPictureBox.Image = My.Resources.XZL

        SetTransformationForAllPreviews(Ring_CSType)

    End Sub

    Private Sub YXLRadioButton_YXLRadioButton(sender As Object, e As EventArgs) Handles YXLRadioButton.CheckedChanged

        Ring_CSType = Ring.Transformation.YXL

        Me.CSPictureBox.Image = My.Resources.YXL

        SetTransformationForAllPreviews(Ring_CSType)

        Exit Sub

    End Sub


    Private Sub YZLRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles YZLRadioButton.CheckedChanged

        Ring_CSType = Ring.Transformation.YZL

        Me.CSPictureBox.Image = My.Resources.YZL

        SetTransformationForAllPreviews(Ring_CSType)

    End Sub


    Private Sub ZXLRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles ZXLRadioButton.CheckedChanged

        Ring_CSType = Ring.Transformation.ZXL

        Me.CSPictureBox.Image = My.Resources.ZXL

        SetTransformationForAllPreviews(Ring_CSType)

    End Sub

    Private Sub ZYLRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles ZYLRadioButton.CheckedChanged

        Ring_CSType = Ring.Transformation.ZYL

        Me.CSPictureBox.Image = My.Resources.ZYL

        SetTransformationForAllPreviews(Ring_CSType)

    End Sub

    Private Sub ZminusXLRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles ZminusXLRadioButton.CheckedChanged

        Ring_CSType = Ring.Transformation.ZminusX

        Me.CSPictureBox.Image = My.Resources.ZminusX

        SetTransformationForAllPreviews(Ring_CSType)

    End Sub

    Private Sub XYRRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles XYRRadioButton.CheckedChanged

        ' The R conventions follow the same pattern as the L ones above; only the enum value and
        ' the image differ.
        Ring_CSType = Ring.Transformation.XYR

        Me.CSPictureBox.Image = My.Resources.XYR

        SetTransformationForAllPreviews(Ring_CSType)

    End Sub

    Private Sub YXRRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles YXRRadioButton.CheckedChanged

        Ring_CSType = Ring.Transformation.YXR

        Me.CSPictureBox.Image = My.Resources.YXR

        SetTransformationForAllPreviews(Ring_CSType)

    End Sub

    Private Sub XZRRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles XZRRadioButton.CheckedChanged

        Ring_CSType = Ring.Transformation.XZR

        Me.CSPictureBox.Image = My.Resources.XZR

        SetTransformationForAllPreviews(Ring_CSType)

    End Sub

    Private Sub ZXRRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles ZXRRadioButton.CheckedChanged

        Ring_CSType = Ring.Transformation.ZXR

        Me.CSPictureBox.Image = My.Resources.ZXR

        SetTransformationForAllPreviews(Ring_CSType)

    End Sub

    Private Sub YZRRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles YZRRadioButton.CheckedChanged

        Ring_CSType = Ring.Transformation.YZR

        Me.CSPictureBox.Image = My.Resources.YZR

        SetTransformationForAllPreviews(Ring_CSType)

    End Sub

    Private Sub ZYRRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles ZYRRadioButton.CheckedChanged

        Ring_CSType = Ring.Transformation.ZYR

        Me.CSPictureBox.Image = My.Resources.ZYR

        SetTransformationForAllPreviews(Ring_CSType)

    End Sub

#End Region

#Region "Constructors"
    ''' <summary>
    ''' Initializes a new instance of this form.
    ''' </summary>
    ''' <param name="stopes">The stopes whose rings can be exported.</param>
    Public Sub New(stopes As List(Of Stope), ByVal gradient_start_color As Drawing.Color, ByVal gradient_end_color As Drawing.Color)

        InitializeComponent()

        ' Outside the designer, the tree is built inside BeginUpdate/EndUpdate so it repaints once
        ' after all nodes are added and expanded.
        If Not DesignMode Then

            Me.StopeList = stopes

            Me.GradientPanel1.StartColor = gradient_start_color
            Me.GradientPanel1.EndColor = gradient_end_color

            Me.RingTreeView.BeginUpdate()
            Me.PopulateListOfRings()
            Me.RingTreeView.ExpandAll()
            Me.RingTreeView.EndUpdate()

            ' FileNamePreviews is created here. The prefix, suffix and tree handlers walk it
            ' without a Nothing check, so it must exist before any of them runs.
            Me.CreateDefaultColumns()

        End If

    End Sub
#End Region

    ''' <summary>
    ''' Populates the treeview with the stopes and their rings.
    ''' </summary>
    Private Sub PopulateListOfRings()

        ' A Nothing or empty stope list leaves the tree empty. Otherwise each stope node's Tag
        ' holds its Stope and each child node's Tag holds a Ring. TreeSetCheckBoxState relies on
        ' this two-level shape to reach a ring's stope through its parent node.
        If Not Me.StopeList Is Nothing AndAlso Me.StopeList.Count <> 0 Then

            With RingTreeView

                .BeginUpdate()

                Try
                    For Each currentStope As Stope In StopeList

                        Dim newParentNode As New TreeNode
                        newParentNode.Text = currentStope.Name

                        newParentNode.Tag = currentStope
                        For Each currentRing As Ring In currentStope.Rings

                            Dim ringNode As New TreeNode
                            ringNode.Text = currentRing.Name

                            ringNode.Tag = currentRing
                            newParentNode.Nodes.Add(ringNode)
                        Next

                        .Nodes.Add(newParentNode)
                    Next

                    .ExpandAll()

                Finally
                    ' EndUpdate sits in Finally so the tree is not left frozen if reading a stope
                    ' or ring throws part way.
                    .EndUpdate()
                End Try

            End With

        End If
    End Sub

    ''' <summary>
    ''' Copies the current box text so a new record's name matches the records already listed.
    ''' </summary>
    Private Function CreateFileNamePreviewRecordForRing(stope As Stope, ring As Ring) As FileNamePreview
        Dim newFileNamePreview As New FileNamePreview(stope, ring)

        newFileNamePreview.Prefix = PrefixTextBox.Text
        newFileNamePreview.Suffix = SuffixTextBox.Text

        Return newFileNamePreview
    End Function

    ''' <summary>
    ''' Keeps the preview list in step with one node's check state and spreads that state down the
    ''' tree. For example, ticking a stope with three rings does nothing for the stope node itself,
    ''' since its Tag is a Stope. The closing loop then checks each ring node and recurses, and each
    ''' call adds that ring's record. After the last ring, every sibling is checked, so the stope
    ''' stays checked.
    ''' </summary>
    Public Sub TreeSetCheckBoxState(parentNode As TreeNode, state As Boolean)

        If parentNode Is Nothing Then Return

        'A ring node adds its file name record to, or removes it from, the preview list.
        If parentNode.Tag IsNot Nothing AndAlso TypeOf parentNode.Tag Is Ring Then

            'Since the Tag property is of type Object, include
            'a cast to the appropriate type.
            Dim ring_ As Ring = CType(parentNode.Tag, Ring)
            ' The cast of the parent's Tag holds because ring nodes only ever sit under stope
            ' nodes.
            Dim fileNameRecord As FileNamePreview = CreateFileNamePreviewRecordForRing(CType(parentNode.Parent.Tag, Stope), ring_)
            ' The record's ring takes the current convention and origin choice, so a newly ticked
            ' ring matches the rings already listed.
            fileNameRecord.Ring.TransformationType = Ring_CSType
            fileNameRecord.Ring.UseReferenceLineIntersectionAsTransformationOrigin = Me.ReferenceLineOriginRadioButton.Checked
            fileNameRecord.Ring.UseAlternateTransformationOrigin = Not Me.ReferenceLineOriginRadioButton.Checked

            ' A fresh record is built on every call, so finding an existing entry in Contains and
            ' Remove depends on how FileNamePreview compares for equality.
            If (parentNode.Checked) Then
                'add the record if it doesn't exist
                If Not FileNamePreviews.Contains(fileNameRecord) Then
                    FileNamePreviews.Add(fileNameRecord)
                End If
            Else
                'remove the record if it exists
                If FileNamePreviews.Contains(fileNameRecord) Then
                    FileNamePreviews.Remove(fileNameRecord)
                End If
            End If
        End If

        If parentNode.Nodes Is Nothing Or parentNode.Nodes.Count = 0 Then

            ' Rebinding on each leaf keeps the grid showing the current list.
            OutputPreviewGridControl.DataSource = FileNamePreviews

            ' A ticked ring whose siblings are now all ticked also ticks its stope. Unticking a
            ' ring leaves the stope's own check mark as it is.
            If Not parentNode.Parent Is Nothing Then

                'Check the parent node only if every node in the parent
                'node collection is checked.
                Dim allNodesChecked As Boolean = True

                For Each childNode As TreeNode In parentNode.Parent.Nodes
                    If Not childNode.Checked Then
                        allNodesChecked = False
                        Exit For
                    End If
                Next

                If allNodesChecked Then
                    ' This raises AfterCheck on the stope, but m_PreventRecursiveCall drops that
                    ' event, so the other rings are not walked again.
                    parentNode.Parent.Checked = True
                End If
            End If
        End If

        ' For a stope node, each child is set and then handled by a direct recursive call, because
        ' the AfterCheck events these assignments raise are suppressed. A ring node has no
        ' children, so the loop does nothing.
        For Each node As TreeNode In parentNode.Nodes

            node.Checked = state

            TreeSetCheckBoxState(node, state)

        Next

    End Sub

    ''' <summary>
    ''' True while a user-driven AfterCheck is being handled. Check changes made by code during that
    ''' time are ignored by the handler.
    ''' </summary>
    Private m_PreventRecursiveCall As Boolean

    ''' <summary>
    ''' Handles only check changes that arrive while no other change is in progress, then
    ''' re-evaluates the OK button against the new record count.
    ''' </summary>
    Private Sub RingTreeView_AfterCheck(sender As Object, e As TreeViewEventArgs) Handles RingTreeView.AfterCheck
        If Not m_PreventRecursiveCall Then
            Try
                m_PreventRecursiveCall = True

                TreeSetCheckBoxState(e.Node, e.Node.Checked)

                SetOKEnabledState()
            Finally
                m_PreventRecursiveCall = False
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Two columns are bound by property path: the stope's name and the record's Name. The export
    ''' also uses that Name as the output file name.
    ''' </summary>
    Private Sub CreateDefaultColumns()

        FileNamePreviews = New System.ComponentModel.BindingList(Of FileNamePreview)

        With Me.OutputPreviewGridControl

            .AddBindingColumn(My.Resources.UI_Strings.str_Stope, "Stope.Name", False, False, StringAlignment.Center, StringAlignment.Near)
            .AddBindingColumn(My.Resources.UI_Strings.str_File_Name, "Name", True, True, StringAlignment.Center, StringAlignment.Near)

        End With

    End Sub

    Private Sub SetOKEnabledState()
        ' For example, with an existing folder but no ticked rings, the count is 0 and OK stays
        ' disabled.
        Me.OKButton.Enabled = ((Directory.Exists(Me.OutputFolderTextBox.Text)) AndAlso (FileNamePreviews.Count > 0))
    End Sub

    ''' <summary>
    ''' True means every listed ring uses its reference-line intersection as origin. False means
    ''' every listed ring uses its alternate origin instead. The two flags are always set as
    ''' opposites.
    ''' </summary>
    Private Sub SetTransformationOriginToReferenceLine(enable As Boolean)

        If FileNamePreviews Is Nothing Then Exit Sub

        For Each FilePreview As FileNamePreview In FileNamePreviews
            FilePreview.Ring.UseReferenceLineIntersectionAsTransformationOrigin = enable
            FilePreview.Ring.UseAlternateTransformationOrigin = Not enable
        Next

    End Sub

    ''' <summary>
    ''' Applies one convention to every listed ring. It does nothing before CreateDefaultColumns has
    ''' created the list.
    ''' </summary>
    Private Sub SetTransformationForAllPreviews(e As Ring.Transformation)

        If FileNamePreviews Is Nothing Then Exit Sub

        For Each FilePreview As FileNamePreview In FileNamePreviews
            FilePreview.Ring.TransformationType = e
        Next

    End Sub

    Private Sub RefreshPreview(dataSource As BindingList(Of FileNamePreview), useImperial As Boolean)

        ' A Nothing or empty list exports nothing. Otherwise useImperial picks between the
        ' quality-report export and the drill-plan export.
        If Not dataSource Is Nothing AndAlso dataSource.Count <> 0 Then
            If Not useImperial Then
                ExportAllRings(dataSource)
            Else
                ExportAllRingsInImperialUnits(dataSource)
            End If
        End If

    End Sub

    ''' <summary>
    ''' For each listed ring, writes a drill plan with the regular holes to the record's file name.
    ''' When the ring has slot holes, it also writes a second plan whose hole list includes them.
    ''' </summary>
    Private Sub ExportAllRingsInImperialUnits(dataSource As BindingList(Of FileNamePreview))

        If dataSource IsNot Nothing AndAlso dataSource.Count <> 0 Then

            'Make sure that rings present a like drill
            Dim safeDrill As New Drill(Me.DrillManufacturerTextbox.Text, Me.DrillModelTextbox.Text)

#Region "Folder Selection"
            'Select the folder to which the rings will be exported
            Dim outputFolder = Me.OutputFolderTextBox.Text

            ' CreateDirectory does nothing when the folder already exists.
            IO.Directory.CreateDirectory(outputFolder)

#End Region

            ' The false argument leaves out the UTF-8 byte order mark.
            Dim utf8NoBom As New Text.UTF8Encoding(False)

            'Write the drill plans to XML files.
            For Each preview In FileNamePreviews

                Dim handedness = preview.Ring.GetHandedness

                'Generate the drill plans for both the holes AND the slots + slot holes...
                Dim drillPlanWithSlotHoles As XDocument = Nothing
                Dim drillPlanSansSlotHoles As XDocument = DRPlanFactory.GetDRPLan(DRPlanFactory.DRPPLanVersion.Version_2_Dot_0, preview.Ring, Me.IncludeTransformationMatrixCheckBox.Checked, safeDrill, Me.GetGeneratorName, handedness, False, False, False, False, Nothing)

                If preview.Ring.SlotHoles.Count > 0 Then
                    ' The second plan is built from a Ring constructed from the preview ring, with
                    ' the slot holes appended to its Holes.
                    Dim transformedRing As New Ring(preview.Ring)
                    transformedRing.Holes.AddRange(preview.Ring.SlotHoles)
                    drillPlanWithSlotHoles = DRPlanFactory.GetDRPLan(DRPlanFactory.DRPPLanVersion.Version_2_Dot_0, transformedRing, Me.IncludeTransformationMatrixCheckBox.Checked, safeDrill, Me.GetGeneratorName, handedness, False, False, False, False, Nothing)
                End If

                'Write holes only
                Dim outputPath = IO.Path.Combine(outputFolder, preview.Name)

                ' FileMode.Create replaces any existing file of the same name.
                Using fs As New FileStream(outputPath, FileMode.Create)
                    Dim writer As New StreamWriter(fs, utf8NoBom)
                    drillPlanSansSlotHoles.Save(writer)
                End Using

                'Write holes and slots
                If drillPlanWithSlotHoles IsNot Nothing Then

                    Dim baseName = IO.Path.GetFileNameWithoutExtension(preview.Name)
                    Dim extension = IO.Path.GetExtension(preview.Name)

                    ' For example, a record named R12.xml gives a second file named
                    ' R12_SlotHoles.xml in the same folder.
                    outputPath = IO.Path.Combine(outputFolder, String.Format("{0}_SlotHoles{1}", baseName, extension))

                    Using fs2 As New FileStream(outputPath, FileMode.Create)
                        Dim writer As New StreamWriter(fs2, utf8NoBom)
                        drillPlanWithSlotHoles.Save(writer)
                    End Using
                End If

            Next

        End If

    End Sub

    ''' <summary>
    ''' Exports the rings listed in the preview grid to quality report files.
    ''' </summary>
    ''' <param name="dataSource">The file name records to export.</param>
    Private Sub ExportAllRings(dataSource As BindingList(Of FileNamePreview))

        ' Writes one quality report per listed ring to the output folder, under the record's file
        ' name. It collects the names of rings left with no holes to report in one message
        ' afterwards.
        If dataSource IsNot Nothing AndAlso dataSource.Count <> 0 Then

            'Make sure that rings present a like drill
            Dim safeDrill As New Drill(Me.DrillManufacturerTextbox.Text, Me.DrillModelTextbox.Text)

#Region "Folder Selection"
            'Select the folder to which the rings will be exported
            Dim outputFolder = Me.OutputFolderTextBox.Text

            IO.Directory.CreateDirectory(outputFolder)

#End Region

            ' The false argument leaves out the byte order mark, as in the drill-plan export.
            Dim utf8NoBom As New Text.UTF8Encoding(False)

            'Write the quality reports to XML files.
            Dim ringsNotExported As New List(Of String)

            For Each preview In FileNamePreviews

                Dim handedness = preview.Ring.GetHandedness

                If Not Me.IncludeSurveyed Then
                    ' RemoveAll deletes surveyed holes from the ring's own Holes list. For
                    ' example, if a ring has 5 holes and all are surveyed, the count becomes 0,
                    ' its name is recorded and no file is written for it.
                    preview.Ring.Holes.RemoveAll(Function(s) s.Surveyed)
                    If preview.Ring.Holes.Count = 0 Then ringsNotExported.Add(preview.Ring.Name) : Continue For
                End If
                Dim qualityReport As XDocument = Global.IREDES.Core.IREDES.DRPQual(DRPlanFactory.DRPPLanVersion.Version_2_Dot_0, preview.Ring, Me.IncludeTransformationMatrixCheckBox.Checked, safeDrill, Me.GetGeneratorName, handedness, True)

                'File save
                Dim outputPath = IO.Path.Combine(outputFolder, preview.Name)

                ' FileMode.Create overwrites an existing report of the same name.
                Using fs As New FileStream(outputPath, FileMode.Create)
                    Dim writer As New StreamWriter(fs, utf8NoBom)
                    qualityReport.Save(writer)
                End Using

            Next

            If ringsNotExported.Count > 0 Then
                ' Names are joined with ", ". For example, R1, R2 and R3 give "R1, R2, R3", which
                ' is placed into the message template.
                Dim ringNames As String = String.Empty
                For Each ringname As String In ringsNotExported
                    If ringname Is ringsNotExported.First Then
                        ringNames = ringname
                    Else
                        ringNames = String.Format("{0}, {1}", ringNames, ringname)
                    End If
                Next
                MessageBox.Show(Me, String.Format(My.Resources.UI_Strings.str_The_following_rings_were_not_created1, ringNames), My.Resources.UI_Strings.str_Files_Not_Created, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Checks the radio button for the given convention, and that button's handler carries the
    ''' change through. Any value without a case selects XZR.
    ''' </summary>
    Private Sub SetRingConvention(e As Ring.Transformation)

        Select Case e

            Case Ring.Transformation.ZminusX
                ZminusXLRadioButton.Checked = True
                Exit Select

            Case Ring.Transformation.YZL
                YZLRadioButton.Checked = True
                Exit Select

            Case Ring.Transformation.YXL
                YXLRadioButton.Checked = True
                Exit Select

            Case Ring.Transformation.ZXL
                ZXLRadioButton.Checked = True
                Exit Select

            Case Ring.Transformation.ZYL
                ZYLRadioButton.Checked = True
                Exit Select

            Case Ring.Transformation.XZL
                XZLRadioButton.Checked = True
                Exit Select

            Case Ring.Transformation.XYL
                XYLRadioButton.Checked = True
                Exit Select

            Case Ring.Transformation.XYR
                XYRRadioButton.Checked = True
                Exit Select

            Case Ring.Transformation.XZR
                XZRRadioButton.Checked = True
                Exit Select

            Case Ring.Transformation.YXR
                YXRRadioButton.Checked = True
                Exit Select

            Case Ring.Transformation.YZR
                YZRRadioButton.Checked = True
                Exit Select

            Case Ring.Transformation.ZXR
                ZXRRadioButton.Checked = True
                Exit Select

            Case Ring.Transformation.ZYR
                ZYRRadioButton.Checked = True
                Exit Select

            Case Else
                XZRRadioButton.Checked = True
                Exit Select
        End Select

    End Sub

    ''' <summary>
    ''' Convention most recently chosen by a radio button. TreeSetCheckBoxState gives it to each
    ''' ring as its record is created.
    ''' </summary>
    Private Ring_CSType As Ring.Transformation

    ''' <summary>
    ''' Builds a parallel list of records whose rings have their origin, alternate origin, collars
    ''' and toes converted with a meters-to-feet converter. Hole diameters use a
    ''' millimeters-to-inches converter. A Nothing or empty input gives Nothing.
    ''' </summary>
    Private Function ConvertPreviewsToImperialUnits(oldList As BindingList(Of FileNamePreview)) As BindingList(Of FileNamePreview)

        If oldList Is Nothing OrElse oldList.Count = 0 Then
            Return Nothing
        End If

        Dim newList As New BindingList(Of FileNamePreview)
        Dim diameterConverter As New LengthConverter(Length.Unit.Millimeters, Length.Unit.Inches)
        Dim msOverFt As New LengthConverter(Length.Unit.Meters, Length.Unit.Feet)

        For Each record In FileNamePreviews

            Dim metricRing = record.Ring
            ' The ring plane normal is copied unchanged, because only positions and diameters go
            ' through the converters.
            Dim bigfootRing = New Ring(metricRing.Name, metricRing.RingPlane.normal, ConvertPoint(metricRing.Origin, msOverFt))

            If Not metricRing.AlternateTransformationOrigin Is Nothing Then bigfootRing.AlternateTransformationOrigin = ConvertPoint(metricRing.AlternateTransformationOrigin, msOverFt)

            For Each metricHole As Hole In metricRing.Holes

                Dim bigfootToe = ConvertPoint(metricHole.Toe, msOverFt)
                Dim bigfootCollar = ConvertPoint(metricHole.Collar, msOverFt)
                Dim bigfootDiameter = diameterConverter.ConvertFromBase(metricHole.Diameter)

                ' Hole ID, name and surveyed flag carry over unchanged; only the geometry is
                ' converted.
                Dim bigfootHole As New Hole(metricHole.HoleID, metricHole.Name, bigfootCollar, bigfootToe, bigfootDiameter, metricHole.Surveyed, Nothing)

                bigfootRing.Holes.Add(bigfootHole)

            Next

            Dim filePreviewRecord As New FileNamePreview(record.Stope, bigfootRing)

            ' Prefix and suffix carry over, so the converted records keep the same file names.
            filePreviewRecord.Prefix = record.Prefix
            filePreviewRecord.Suffix = record.Suffix

            newList.Add(filePreviewRecord)

        Next

        Return newList

    End Function

    ''' <summary>
    ''' Converts x, y and z separately with the same converter. A Nothing point gives Nothing, and a
    ''' Nothing converter returns the input point itself.
    ''' </summary>
    Private Function ConvertPoint(p0 As Point3, msOverFt As UnitConverter) As Point3

        If p0 Is Nothing Then Return Nothing
        If msOverFt Is Nothing Then Return p0

        Dim x = msOverFt.ConvertFromBase(p0.x)
        Dim y = msOverFt.ConvertFromBase(p0.y)
        Dim z = msOverFt.ConvertFromBase(p0.z)

        Return New Point3(x, y, z)
    End Function
End Class
End Namespace
