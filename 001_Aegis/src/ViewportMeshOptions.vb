''' <summary>
''' Dialog that shows meshes in a MeshOptionsTree1 tree with drag-and-drop turned off, built from
''' Aegis meshes, project plus generated meshes, or CAD meshes. Each constructor wraps its input in
''' an AegisMeshList before building. The help button opens the mesh visibility help topic.
''' </summary>
Public Class ViewportMeshOptions
    Sub New(meshes As IEnumerable(Of AegisMesh))
        MyBase.New

        InitializeComponent()
        MeshOptionsTree1.DragDropEnabled = False
        MeshOptionsTree1.BuildTree(New AegisMeshList(meshes), True)
    End Sub
    Sub New(project_meshes As IEnumerable(Of AegisMesh), generated_meshes As IEnumerable(Of AegisMesh))
        MyBase.New

        InitializeComponent()
        MeshOptionsTree1.DragDropEnabled = False
        MeshOptionsTree1.BuildTree(New AegisMeshList(project_meshes), True)
        ' Generated meshes go in through their own call, made only after BuildTree has filled the
        ' tree with the project meshes.
        MeshOptionsTree1.AddExtraMeshes(New AegisMeshList(generated_meshes))
    End Sub
    Sub New(meshes As IEnumerable(Of UU_CAD.CADMesh))
        MyBase.New

        InitializeComponent()
        MeshOptionsTree1.DragDropEnabled = False
        ' Unlike both AegisMesh constructors, CAD meshes pass False as BuildTree's second
        ' argument.
        MeshOptionsTree1.BuildTree(New AegisMeshList(meshes), False)
    End Sub

    Private Sub On_Help(sender As Object, e As ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_MESH_VISIBILITY_OPTIONS_WINDOW)
    End Sub
End Class
