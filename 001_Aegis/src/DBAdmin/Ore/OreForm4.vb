Imports System.ComponentModel

Namespace DBAdmin.Ore
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class OreForm4
    Inherits ChildFormSuperClass
    Implements ITabbedDocument, INotifyPropertyChanged, UUBase.Common.Math.Units.IBaseOrTargetUnit

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if disposing the container throws, so the base
        ' form still releases its own resources.
        Try
            ' disposing is False when this runs from the finalizer, and other managed objects may
            ' already be finalized then, so components is only disposed on an explicit Dispose.
            ' components stays Nothing when the form holds no non-visual components, hence the
            ' check.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>
    ''' Bound views listen here through INotifyPropertyChanged. The name raised with each change
    ''' must match the property name exactly, or a binding on that property does not refresh.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Holds the unsaved-changes state behind the form's change tracking. It is False until
    ''' something sets it.
    ''' </summary>
    Private _HasChanges As Boolean

    Private DBController As RockDatabaseController

    Private _ID As String

    ''' <summary>
    ''' These are public constants so other code can use the same name strings. Changing the text
    ''' breaks any code that still compares against the old literal.
    ''' </summary>
    Public Const PI_DOCUMENTTABNAME As String = "DocumentTabName"
    Private _disabled As Boolean
    Public Const PI_DISPLAYBASEUNITS As String = "DisplayBaseUnits"
    Private _DataGridView As Object
    Private _DrillDatagrid As Stroma.Grid.GridControl

    ''' <summary>
    ''' Shows the rock for editing, or read-only with only the close button.
    ''' </summary>
    Public Sub New(ByVal globalSettings As GlobalSettings, ByVal item As UUBase.Common.Core.Rock, ByVal isReadOnly As Boolean, ByVal associateToolTips As Boolean)
        InitializeComponent()
        _global = globalSettings
        _associateToolTips = associateToolTips
        Controller.Rock = item
        DisplayItem = item
        _displayBaseUnits = _global.ActiveProject.Metric
        SetUpForm()
        BindData()
        If isReadOnly Then set_readonly(Me)
    End Sub

End Class
End Namespace
