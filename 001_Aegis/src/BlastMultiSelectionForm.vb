''' <summary>
''' A dialog for ticking blasts of a scenario; after OK it exposes them through SelectedBlasts. On
''' load it refreshes the charges of every scenario blast, fills the tree with the given blast
''' passed along, expands it, hides its columns, and only then hooks the check handler. Cancel
''' closes without setting SelectedBlasts, so it stays Nothing unless set before.
''' </summary>
Public Class BlastMultiSelectionForm
    Inherits ChildFormSuperClass
    Private m_ActiveS As Scenario
    Private selected_blast As Blast
    Public Property SelectedBlasts As List(Of Blast)

    ''' <summary>A pick of the scenario's blasts (the given one ticked), under the title, confirmed with the OK text.</summary>
    Public Sub New(globalSettings As GlobalSettings, scenario As Scenario, selectedBlast As Blast, title As String, okText As String)
        MyBase.New(globalSettings)
        InitializeComponent()
        m_ActiveS = scenario
        selected_blast = selectedBlast
        Me.Text = title
        btn_ok.Text = okText
    End Sub

    Private Sub InitializationBlastsTree() Handles MyBase.Load
        For Each item As Blast In m_ActiveS.Blasts
            BlastExtensions.UpdateBlastCharges(item, m_ActiveS)
        Next
        Me.BlastsTree.UpdateBlastTree(m_ActiveS, selected_blast)

        ' ExpandBlastTree
        Me.BlastsTree.ExpandAll()

        ' Making columns invisible
        Me.BlastsTree.ColumnsVisible = False

        ' Handle AfterCheck event
        AddHandler Me.BlastsTree.AfterCheck, AddressOf BlastsTreeAfterCheck
    End Sub

    Private Sub BtnOKClick(sender As Object, e As EventArgs) Handles btn_ok.Click
        Dim selected = Me.BlastsTree.GetSelectedBlasts()
        ' With nothing ticked an empty list is stored rather than the tree's result, so after OK
        ' callers always get a list.
        If selected.Count < 1 Then
            Me.SelectedBlasts = New List(Of Blast)()
        Else
            Me.SelectedBlasts = selected
        End If

        Me.Close()
    End Sub

    Private Sub BtnCancelClick(sender As Object, e As EventArgs) Handles btn_cancel.Click
        Me.Close()
    End Sub

    Private Sub BlastsTreeAfterCheck(sender As Object, e As EventArgs)
        ' Runs after each tick change, so unticking the last blast disables OK; the button's
        ' initial state is not set here.
        Me.btn_ok.Enabled = BlastsTree.GetSelectedBlasts().Count > 0
    End Sub
End Class
