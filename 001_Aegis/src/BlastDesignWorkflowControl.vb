''' <summary>
''' The blast design workflow the workbook start screen opens: the break step and the reflection
''' step, each on its own page with its own controller, and the results grid that judges both.
''' The workflow controller is built from the two steps' controllers, so the grid follows what
''' is entered in the steps.
''' </summary>
Public Class BlastDesignWorkflowControl
    Inherits BaseGlobalUserControl

    Private ReadOnly _pages As New TabControl With {.Dock = DockStyle.Fill}
    Private ReadOnly _breakStep As New BreakStepControl With {.Dock = DockStyle.Fill}
    Private ReadOnly _reflectionStep As ReflectionViewControl
    Private ReadOnly _resultsGrid As New WorkflowResultsGrid With {.Dock = DockStyle.Fill}

    ''' <summary>A new workflow, or a saved one (a workbook opened) with its steps' controllers.</summary>
    Public Sub New(globalSettings As GlobalSettings, title As String, Optional savedWorkflow As BlastDesignWorkflowController = Nothing)
        MyBase.New()
        Me.GlobalSettings = globalSettings
        Me.Text = title
        Me.Name = title

        If savedWorkflow IsNot Nothing Then _breakStep.Attach(savedWorkflow.BreakStepController)
        _breakStep.GlobalSettings = globalSettings
        _reflectionStep = New ReflectionViewControl(globalSettings, savedWorkflow?.ReflectionController) With {.Dock = DockStyle.Fill}

        Workflow = If(savedWorkflow, New BlastDesignWorkflowController(title, Nothing, _breakStep.Controller, _reflectionStep.Controller))
        _resultsGrid.Workflow = Workflow

        AddPage(My.Resources.UI_Strings.str_Radial_Break, _breakStep)
        AddPage(My.Resources.UI_Strings.str_Stress_Distribution, _reflectionStep)
        AddPage(My.Resources.UI_Strings.str_Result, _resultsGrid)
        Controls.Add(_pages)
    End Sub

    ''' <summary>The workflow shown: its break and reflection controllers are the steps' own.</summary>
    Public ReadOnly Property Workflow As BlastDesignWorkflowController

    Private Sub AddPage(title As String, content As Control)
        Dim page As New TabPage(title)
        page.Controls.Add(content)
        _pages.TabPages.Add(page)
    End Sub

End Class
