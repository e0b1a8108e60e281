Imports UUBase.Common.Math.Geometry
Imports System.ComponentModel
Imports UU_CAD
Imports calmeZo.Utilities

Public Class WireframeInputProgress
    Inherits ChildFormSuperClass

    ''' <summary>
    ''' The state enumeration for file importers.
    ''' </summary>
    Private importEnumerator As IEnumerator(Of WireframeFileImporter)

    ''' <summary>
    ''' The list of all of the meshes.
    ''' </summary>
    Private allMeshes As List(Of AegisMesh)

    ''' <summary>
    ''' The list of only the meshes which do not have alpha values. This is to paint just the non-alpha ones.
    ''' </summary>
    Private meshesWithOpacity As List(Of AegisMesh)

    ''' <summary>Reads the importers' files one after another once shown, then adds their meshes to the active project.</summary>
    Public Sub New(importers As IEnumerable(Of WireframeFileImporter), globalSettings As GlobalSettings)
        InitializeComponent()
        _global = globalSettings
        importEnumerator = importers.ToList().GetEnumerator()
        allMeshes = New List(Of AegisMesh)
        meshesWithOpacity = New List(Of AegisMesh)
        AddHandler Shown, AddressOf PaintNeonButton_Click
        AddHandler FormClosing, AddressOf WireframeInputProgress_FormClosing
    End Sub

    ''' <summary>
    ''' Collects the meshes of the finished importer and starts the next one, or paints the meshes when all are done.
    ''' </summary>
    Private Sub PaintIt()
        ' A Nothing Current means no importer has finished yet, so nothing is collected and the
        ' first importer is simply started below.
        If importEnumerator.Current IsNot Nothing Then
            Dim i As Integer = 0
            If importEnumerator.Current.Meshes IsNot Nothing OrElse importEnumerator.Current.CADMeshes IsNot Nothing OrElse importEnumerator.Current.AegisMeshes IsNot Nothing Then
                If TypeOf (importEnumerator.Current) Is SingleFileImporter AndAlso importEnumerator.Current.CADMeshes.Count > 0 Then
                    For Each mesh As CADMesh In importEnumerator.Current.CADMeshes
                        i += 1
                        ' A mesh with no imported colour takes the next colour from the colour
                        ' wheel.
                        Dim meshColor = If(mesh.ImportedColor = Color.Empty, Colors.ColorWheel.GetNextColor(), mesh.ImportedColor)
                        ' Names are numbered per importer, so an importer named "Pit" gives
                        ' "Pit_1", "Pit_2" and so on.
                        Dim newMesh = New AegisMesh(mesh, meshColor, String.Format("{0}_{1}", importEnumerator.Current.Name, i.ToString()), importEnumerator.Current.FileName, importEnumerator.Current.Type)
                        allMeshes.Add(newMesh)
                    Next
                ElseIf importEnumerator.Current.Meshes IsNot Nothing Then

                    ' Iterate through all of the meshes.
                    For Each importedMesh As Mesh In importEnumerator.Current.Meshes
                        i += 1
                        Dim meshColor As Color = importEnumerator.Current.Color
                        ' An importer colour with all four channels zero counts as unset, so the
                        ' mesh's own imported colour is used instead.
                        If _
                            meshColor.A = 0 AndAlso meshColor.R = 0 AndAlso meshColor.B = 0 AndAlso meshColor.G = 0 AndAlso
                            importedMesh.ImportedColor <> Color.Empty Then
                            meshColor = importedMesh.ImportedColor
                        End If
                        ' Create a new AegisMesh.
                        Dim meshToAdd As New AegisMesh(importedMesh, meshColor, importEnumerator.Current.Name, importEnumerator.Current.FileName, importEnumerator.Current.Type)
                        ' If the lead of the tag is 1 or 4, this means it is an origin grouping mesh. 
                        ' We'll have to set its group name to that tag.
                        If importedMesh.Tag.StartsWith(AegisMesh.ORIGIN_GROUP_1) OrElse importedMesh.Tag.StartsWith(AegisMesh.ORIGIN_GROUP_4) Then
                            meshToAdd.GroupName = importedMesh.Tag
                        End If
                        ' Add the mesh to the list of all meshes.
                        allMeshes.Add(meshToAdd)
                        ' If the color has no alpha value, add it to the list to paint.
                        If meshColor.A = 0 Then meshesWithOpacity.Add(meshToAdd)
                    Next
                ElseIf importEnumerator.Current.AegisMeshes IsNot Nothing Then
                    For Each mesh As AegisMesh In importEnumerator.Current.AegisMeshes
                        Dim importColor As Color = importEnumerator.Current.Color
                        ' Color.Empty.ToArgb() is 0, so a transparent black importer colour is
                        ' treated as unset too and keeps each mesh's colour.
                        If importColor.ToArgb() <> Color.Empty.ToArgb() Then
                            mesh.Color = importEnumerator.Current.Color
                        End If
                        mesh.Type = importEnumerator.Current.Type
                        mesh.GroupName = importEnumerator.Current.Name
                    Next
                    allMeshes.AddRange(importEnumerator.Current.AegisMeshes)
                End If
            Else
                MessageBox.Show(Me, String.Format(My.Resources.UI_Strings.str_Could_not_import, importEnumerator.Current.FileName), My.Resources.UI_Strings.str_Aegis_Error1, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End If

        ' MoveNext returning False means every importer has been collected, so the meshes are
        ' painted, handed to the project and the dialog closes.
        If Not importEnumerator.MoveNext() Then
            ' We're finished parsing the files, so switch to the rainbow.
            ' Do the color gradient.
            PaintGrayWithMeshOpacities(meshesWithOpacity)
            Dim newMeshes As New List(Of CADMesh)()
            For Each mesh As AegisMesh In allMeshes
                newMeshes.Add(mesh)
            Next
            _global.ActiveProject.CADMeshes.AddRange(newMeshes)
            DialogResult = DialogResult.OK
            Me.Close()
            Exit Sub
        End If

        ' Handlers are attached before RunWorkerAsync so the first progress report and the
        ' completion are not missed.
        AddHandler importEnumerator.Current.ProgressChanged, AddressOf importEnumerator_ProgressChanged
        AddHandler importEnumerator.Current.RunWorkerCompleted, AddressOf importEnumerator_RunWorkerCompleted
        importLabel.Text = importEnumerator.Current.FileName
        ' Start the import of the next file.
        importEnumerator.Current.RunWorkerAsync()
    End Sub

    Private Sub importEnumerator_ProgressChanged(sender As Object, e As ProgressChangedEventArgs)
        ' ProgressPercentage must stay within the bar's Minimum and Maximum (0 to 100 by default),
        ' or the ProgressBar throws.
        ProgressBar1.Value = e.ProgressPercentage
    End Sub

    Private Sub importEnumerator_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs)
        ' Detach before PaintIt, because PaintIt moves Current on to the next importer and would
        ' then detach from the wrong one.
        RemoveHandler importEnumerator.Current.ProgressChanged, AddressOf importEnumerator_ProgressChanged
        RemoveHandler importEnumerator.Current.RunWorkerCompleted, AddressOf importEnumerator_RunWorkerCompleted
        ' A closed dialog or a cancelled import collects nothing and starts no further importers.
        If e.Cancelled OrElse IsDisposed OrElse Not Visible Then Exit Sub
        ' We've finished an import. Now, collect its meshes and go on.
        PaintIt()

    End Sub

    Private Sub WireframeInputProgress_FormClosing(sender As Object, e As FormClosingEventArgs)
        If importEnumerator.Current IsNot Nothing Then importEnumerator.Current.CancelAsync()
        DialogResult = DialogResult.OK
    End Sub

    Private Sub PaintNeonButton_Click(sender As Object, e As EventArgs)
        PaintIt()
    End Sub

    ''' <summary>
    ''' Paints the meshes with a gradient of rainbow colors.
    ''' </summary>
    ''' <param name="meshes">All meshes provided.</param>
    Private Sub PaintGrayWithMeshOpacities(meshes As IEnumerable(Of AegisMesh))
        ' With three meshes, h is 0, 1/3 and 2/3, giving red, green and blue. An empty list skips
        ' the loop, so there is no division by zero.
        For j As Integer = 0 To meshes.Count - 1
            Dim h As Double = j / meshes.Count
            Dim r As Double = Math.Max(0, Math.Min(1, -1 + 6 * Math.Abs(h - 0.5)))
            Dim g As Double = Math.Max(0, Math.Min(1, 2 - 6 * Math.Abs(h - 1 / 3)))
            Dim b As Double = Math.Max(0, Math.Min(1, 2 - 6 * Math.Abs(h - 2 / 3)))
            Dim meshColor As Color = System.Drawing.Color.FromArgb(255, CType(255 * r, Integer), CType(255 * g, Integer), CType(255 * b, Integer))
            meshes(j).Color = meshColor
        Next
    End Sub

    ''' <summary>
    ''' abortButton is also the form's CancelButton, so Esc closes the dialog too.
    ''' </summary>
    Private Sub CrossSectionAbortButton_Click(sender As Object, e As EventArgs) Handles abortButton.Click
        Me.Close()
    End Sub
End Class
