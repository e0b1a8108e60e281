' Holds the source selection state of the surveyed-holes import form: the chosen file names, the
' source scenario and ring set, and the CAD colours for planned and surveyed holes, alongside the
' DotNetBar controls the form works with. Every property setter follows one pattern. It does
' nothing when the new value equals the current one. Otherwise it raises PropertyChanging with the
' old and new values so a listener can veto the change, and only if the change is not cancelled
' does it store the value and raise PropertyChanged carrying the prior value. A shared Serilog
' logger is created lazily on first use.
Imports DevComponents.DotNetBar

Partial Public Class SurveyedHoles_FileImportForm2
    Inherits ChildFormSuperClass
    Implements IParentForm
    Implements UUBase.Common.BindingList.INotifyPropertyChangedNotification

    ''' <summary>
    ''' WithEvents lets methods of the class attach to these controls' events through Handles
    ''' clauses.
    ''' </summary>
    Private WithEvents ComboBox_CoordType As DevComponents.DotNetBar.Controls.ComboBoxEx
    Private WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Private WithEvents SelectSourceGroupBox As DevComponents.DotNetBar.Controls.GroupPanel
    Private WithEvents TextBoxXFilename As DevComponents.DotNetBar.PanelEx
    Private WithEvents BrowseButton As DevComponents.DotNetBar.ButtonX
    Private WithEvents ComboBoxExStope As DevComponents.DotNetBar.Controls.ComboBoxEx
    Private WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Private WithEvents ComboBoxExScenario As DevComponents.DotNetBar.Controls.ComboBoxEx
    Private WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Private WithEvents FilenameLabel As DevComponents.DotNetBar.LabelX
    Private WithEvents RingsHolesGrids As DevComponents.DotNetBar.PanelEx
    Private WithEvents ExpandableSplitter3 As DevComponents.DotNetBar.ExpandableSplitter

#Region "  "

#End Region ' 


#Region " Static Vars"

    Private Shared s_Log As Serilog.ILogger

    ''' <summary>
    ''' Creates the logger on first access and keeps it in s_Log, so all instances of the form share
    ''' one logger.
    ''' </summary>
    Private Shared ReadOnly Property Log As Serilog.ILogger
        Get
            If s_Log Is Nothing Then
                s_Log = calmeZo.Utilities.Logging.LogManager.GetLogger(Of SurveyedHoles_FileImportForm2)()
            End If
            Return s_Log
        End Get
    End Property

#End Region ' Static Vars

#Region " Instance Vars"

    Private mySourceScenario As Scenario

    Private mySourceRingSet As RingSet

    Private myFilenames As List(Of String)

    Private myCADPlannedHoleColor As System.Drawing.Color

    Private myCADSurveyedHoleColor As System.Drawing.Color

#End Region ' Instance vars

#Region " Properties"

    Public Property Filenames As List(Of String)
        Get
            Return Me.myFilenames
        End Get
        Set(ByVal value As List(Of String))
            ' The check is by reference, so assigning a new list with the same names still raises
            ' both events, while adding to or removing from the current list in place raises none.
            If Me.myFilenames IsNot value Then
                Dim e As New UUBase.Common.BindingList.CancelPropertyNotificationEventArgs("Filenames", Me.myFilenames, value)
                RaiseEvent PropertyChanging(Me, e)
                If Not e.Cancel Then
                    ' The old list is passed on as the same reference, not a copy, unlike the old
                    ' values in the SourceScenario and SourceRingSet setters.
                    Dim oldvalue = Me.myFilenames
                    Me.myFilenames = value
                    RaiseEvent PropertyChanged(Me, New UUBase.Common.BindingList.PropertyNotificationEventArgs("Filenames", oldvalue, Me.myFilenames, Nothing))
                End If
            End If
        End Set
    End Property

    Public Property SourceScenario As Scenario
        Get
            Return Me.mySourceScenario
        End Get
        Set(ByVal value As Scenario)
            If Me.mySourceScenario IsNot value Then
                Dim e As New UUBase.Common.BindingList.CancelPropertyNotificationEventArgs("SourceScenario", Me.mySourceScenario, value)
                RaiseEvent PropertyChanging(Me, e)
                If Not e.Cancel Then
                    ' A clone of the previous scenario is handed to PropertyChanged, so listeners
                    ' see a snapshot of the old state; when there was no previous scenario the old
                    ' value is Nothing and Clone is not called.
                    Dim oldvalue As Scenario = If(Me.mySourceScenario Is Nothing, Nothing, Me.mySourceScenario.Clone())
                    Me.mySourceScenario = value
                    RaiseEvent PropertyChanged(Me, New UUBase.Common.BindingList.PropertyNotificationEventArgs("SourceScenario", oldvalue, Me.mySourceScenario, Nothing))
                End If
            End If
        End Set
    End Property

    Public Property SourceRingSet As RingSet
        Get
            Return Me.mySourceRingSet
        End Get
        Set(ByVal value As RingSet)
            If Me.mySourceRingSet IsNot value Then
                Dim e As New UUBase.Common.BindingList.CancelPropertyNotificationEventArgs("SourceRingSet", Me.mySourceRingSet, value)
                RaiseEvent PropertyChanging(Me, e)
                If Not e.Cancel Then
                    ' Same snapshot rule as SourceScenario: the prior ring set is cloned before
                    ' the field is replaced, or Nothing is passed when there was none.
                    Dim oldvalue As RingSet = If(Me.mySourceRingSet Is Nothing, Nothing, Me.mySourceRingSet.Clone())
                    Me.mySourceRingSet = value
                    RaiseEvent PropertyChanged(Me, New UUBase.Common.BindingList.PropertyNotificationEventArgs("SourceRingSet", oldvalue, Me.mySourceRingSet, Nothing))
                End If
            End If
        End Set
    End Property

    Public Property CADPlannedHoleColor As System.Drawing.Color
        Get
            Return myCADPlannedHoleColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            ' System.Drawing.Color's <> operator compares name and state as well as ARGB, so
            ' switching from Color.Red to Color.FromArgb(255, 0, 0) counts as a change and raises
            ' both events.
            If Me.myCADPlannedHoleColor <> value Then
                Dim e As New UUBase.Common.BindingList.CancelPropertyNotificationEventArgs("CADPlannedHoleColor", myCADPlannedHoleColor, value)
                RaiseEvent PropertyChanging(Me, e)
                If Not e.Cancel Then
                    Dim oldvalue As Color = Me.myCADPlannedHoleColor
                    Me.myCADPlannedHoleColor = value
                    RaiseEvent PropertyChanged(Me, New UUBase.Common.BindingList.PropertyNotificationEventArgs("CADPlannedHoleColor", oldvalue, Me.myCADPlannedHoleColor, Nothing))
                End If
            End If
        End Set
    End Property

    Public Property CADSurveyedHoleColor As System.Drawing.Color
        Get
            Return myCADSurveyedHoleColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            ' Uses the same Color comparison as CADPlannedHoleColor; Color is a structure, so the
            ' old value kept below is already an independent copy and needs no Clone.
            If Me.myCADSurveyedHoleColor <> value Then
                Dim e As New UUBase.Common.BindingList.CancelPropertyNotificationEventArgs("CADSurveyedHoleColor", myCADSurveyedHoleColor, value)
                RaiseEvent PropertyChanging(Me, e)
                If Not e.Cancel Then
                    Dim oldvalue As Color = Me.myCADSurveyedHoleColor
                    Me.myCADSurveyedHoleColor = value
                    RaiseEvent PropertyChanged(Me, New UUBase.Common.BindingList.PropertyNotificationEventArgs("CADSurveyedHoleColor", oldvalue, Me.myCADSurveyedHoleColor, Nothing))
                End If
            End If
        End Set
    End Property


#End Region ' Properties

End Class
