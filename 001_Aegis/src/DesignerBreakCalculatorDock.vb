Imports System.ComponentModel

''' <summary>
''' The break workbook window: the workbook start screen first (the calculators to open and the
''' recently opened workbooks), then one page per calculator opened from it.
''' </summary>
Public Class DesignerBreakCalculatorDock
    Inherits ChildFormSuperClass

    ''' <summary>The recently opened workbooks as the settings keep them (JSON).</summary>
    Public Class FileHeaderSavePackage
        Public Sub New()
        End Sub

        Public Sub New(headers As List(Of BreakFileHeader))
            Me.Headers = headers
        End Sub

        Public Property Headers As List(Of BreakFileHeader) = New List(Of BreakFileHeader)
    End Class

    Private ReadOnly _pages As New TabControl With {.Dock = DockStyle.Fill}
    Private ReadOnly _startScreen As New WorkbookStartScreen With {.Dock = DockStyle.Fill}

    Public Sub New(globalSettings As GlobalSettings)
        MyBase.New(globalSettings)
        Text = My.Resources.UI_Strings.str_Break_Workbook_Title
        ClientSize = New Size(1000, 700)
        _startScreen.GlobalSettings = globalSettings
        _startScreen.RecentlyOpenedWorkbookGrid1.GlobalSettings = globalSettings
        _startScreen.RecentlyOpenedWorkbookGrid1.RecentWorkbooks = New BindingList(Of BreakFileHeader)(RecentWorkbooks(globalSettings))
        AddHandler _startScreen.ControlOpened, AddressOf OpenCalculator
        AddHandler _startScreen.WorkbookOpened, AddressOf OpenWorkbook
        AddPage(My.Resources.UI_Strings.str_Break_Workbook_Start, _startScreen)
        Controls.Add(_pages)
    End Sub

    ''' <summary>The workbooks recently opened, as the settings keep them; none when there are none or they do not read.</summary>
    Public Shared Function RecentWorkbooks(globalSettings As GlobalSettings) As List(Of BreakFileHeader)
        If String.IsNullOrEmpty(globalSettings.RecentCalculators) Then Return New List(Of BreakFileHeader)
        Try
            Dim package = UUBase.Common.Serialization.JSONHelper.Deserialize(Of FileHeaderSavePackage)(globalSettings.RecentCalculators)
            Return If(package?.Headers, New List(Of BreakFileHeader))
        Catch ex As Newtonsoft.Json.JsonException
            Return New List(Of BreakFileHeader)
        End Try
    End Function

    ''' <summary>The pages open: the start screen and the calculators.</summary>
    Public ReadOnly Property Pages As TabControl.TabPageCollection
        Get
            Return _pages.TabPages
        End Get
    End Property

    Public ReadOnly Property StartScreen As WorkbookStartScreen
        Get
            Return _startScreen
        End Get
    End Property

    ''' <summary>A calculator opened from the start screen gets its own page, which becomes the one shown.</summary>
    Private Sub OpenCalculator(calculator As Object)
        Dim control = TryCast(calculator, Control)
        If control Is Nothing Then Return
        control.Dock = DockStyle.Fill
        AddPage(If(String.IsNullOrEmpty(control.Text), control.Name, control.Text), control)
    End Sub

    ''' <summary>A recent workbook picked on the start screen: each of its calculators opens on a page of its own.</summary>
    Private Sub OpenWorkbook(sender As Object, e As OpenWorkbookEventArgs)
        Dim package = UUBase.Common.Serialization.JSONHelper.DeserializeFromFile(Of Serialization.BreakWorkbookDP)(e.WorkbookToOpen, Serialization.SerializationBinder.SerializationSettings())
        For Each controller In Serialization.BreakWorkbookDP.LoadFromDataPackage(package).Controllers
            OpenCalculator(CalculatorView(controller))
        Next
    End Sub

    ''' <summary>The calculator's view on a saved controller, of the six kinds a workbook holds (BreakWorkbookDP).</summary>
    Private Function CalculatorView(controller As AbstractBaseController) As Control
        Select Case True
            Case TypeOf controller Is BlastDesignWorkflowController
                Return New BlastDesignWorkflowControl(_global, controller.Name, DirectCast(controller, BlastDesignWorkflowController))
            Case TypeOf controller Is BreakController
                Return New BreakControl(_global, DirectCast(controller, BreakController))
            Case TypeOf controller Is ReflectionController
                Return New ReflectionCalculatorView(_global, DirectCast(controller, ReflectionController))
            Case TypeOf controller Is AttenuationController
                Return New AttenuationControl(_global, DirectCast(controller, AttenuationController))
            Case TypeOf controller Is OverlapCalculatorController
                Return New OverlapCalculatorView(_global, DirectCast(controller, OverlapCalculatorController))
            Case Else
                Return New UnitChargeCalculatorView(_global, DirectCast(controller, UnitChargeLengthController))
        End Select
    End Function

    Private Sub AddPage(title As String, content As Control)
        Dim page As New TabPage(title) With {.AutoScroll = True, .AutoScrollMinSize = content.Size}
        page.Controls.Add(content)
        _pages.TabPages.Add(page)
        _pages.SelectedTab = page
    End Sub

End Class
