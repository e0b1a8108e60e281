' Serves as a start screen that turns each tool button click into a newly built view and hands it
' to the host through ControlOpened, without showing or keeping the view itself. Workbook choices
' from the recent-workbooks grid are passed on unchanged as this control's own WorkbookOpened
' event. ShowAdvancedFeatures raises PropertyChanged only when its value actually changes.
Option Strict Off
Option Explicit On
Option Infer Off

Imports DevComponents.DotNetBar.Metro
Imports DevComponents.DotNetBar
Imports calmeZo.Aegis.UI
Imports System.ComponentModel
Imports CalteNor.CAD
Imports calmeZo.Aegis.Base
Imports calmeZo.Reports
Imports calmeZo.UI.Controls
Imports DevComponents.DotNetBar.Controls

Public Class WorkbookStartScreen
    Inherits BaseGlobalUserControl
    Implements IOpenWorkbook
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Raised only by relaying the grid's event, so the sender is the grid rather than this
    ''' control.
    ''' </summary>
    Public Event WorkbookOpened As IOpenWorkbook.WorkbookOpenedEventHandler Implements IOpenWorkbook.WorkbookOpened

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' The sender is the new view; if no handler is attached, the view is built and then dropped
    ''' without being shown.
    ''' </summary>
    Public Event ControlOpened(sender As Object)


    Public Sub OnPropertyChanged(str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))

    End Sub


    ''' <summary>
    ''' Auto-property, so assigning a new list raises no PropertyChanged; only changes to the list's
    ''' items are reported, by the BindingList itself.
    ''' </summary>
    Public Property RecentWorkbooks As BindingList(Of BreakFileHeader)

    ''' <summary>
    ''' Constants hold the property names, so bindings and handlers can compare names without
    ''' literal strings.
    ''' </summary>
    Public Const PI_RECENT_WORKBOOKS As String = NameOf(RecentWorkbooks)
    Private _ShowAdvancedFeatures As Boolean
    Public Const PI_SHOW_ADVANCED_FEATURES As String = NameOf(ShowAdvancedFeatures)

    Public Property ShowAdvancedFeatures As Boolean
        Get
            Return _ShowAdvancedFeatures
        End Get
        Set
            ' Setting the same value twice, for example True then True, raises PropertyChanged
            ' only once.
            If Value <> _ShowAdvancedFeatures Then
                _ShowAdvancedFeatures = Value
                OnPropertyChanged("ShowAdvancedFeatures")
            End If
        End Set
    End Property
    Private Sub btn_knowledge_base_Click(sender As Object, e As EventArgs) Handles btn_knowledge_base.Click
        ' Opens the constant target through the shell; any exception from Process.Start is not
        ' caught here.
        System.Diagnostics.Process.Start(ProjectConstants.calmeZoKnowledgeBase)
    End Sub

    Private Sub btn_blast_design_Click(sender As Object, e As EventArgs) Handles btn_blast_design.Click

        ' Each click builds a fresh view, so repeated clicks hand the host separate instances.
        Dim blastDesignWorkflowControl As BlastDesignWorkflowControl = New BlastDesignWorkflowControl(_global, My.Resources.UI_Strings.str_Blast_Design)
        RaiseEvent ControlOpened(blastDesignWorkflowControl)

    End Sub

    Private Sub btn_radial_break_Click(sender As Object, e As EventArgs) Handles btn_radial_break.Click

        Dim breakControl As BreakControl = New BreakControl(Me._global)

        RaiseEvent ControlOpened(breakControl)

    End Sub

    Private Sub btn_reflection_Click(sender As Object, e As EventArgs) Handles btn_reflection.Click
        Dim reflectionCalculatorView As ReflectionCalculatorView

        reflectionCalculatorView = New ReflectionCalculatorView(_global)
        RaiseEvent ControlOpened(reflectionCalculatorView)

    End Sub

    Private Sub btn_attenuation_Click(sender As Object, e As EventArgs) Handles btn_attenuation.Click
        Dim attenuationControl As AttenuationControl

        attenuationControl = New AttenuationControl(Me._global)

        RaiseEvent ControlOpened(attenuationControl)

    End Sub

    Private Sub btn_overlap_Click(sender As Object, e As EventArgs) Handles btn_overlap.Click

        Dim overlapCalculatorView As OverlapCalculatorView = New OverlapCalculatorView(Me._global)
        RaiseEvent ControlOpened(overlapCalculatorView)
    End Sub

    Private Sub btn_unit_charge_Click(sender As Object, e As EventArgs) Handles btn_unit_charge.Click
        Dim unitChargeCalculatorView As UnitChargeCalculatorView

        unitChargeCalculatorView = New UnitChargeCalculatorView(_global)

        RaiseEvent ControlOpened(unitChargeCalculatorView)

    End Sub


    ''' <summary>
    ''' The grid's sender and arguments are forwarded as they are.
    ''' </summary>
    Private Sub RecentlyOpenedWorkbookGrid1_WorkbookOpened(sender As Object, e As OpenWorkbookEventArgs) Handles RecentlyOpenedWorkbookGrid1.WorkbookOpened
        RaiseEvent WorkbookOpened(sender, e)
    End Sub

End Class
