Imports System.ComponentModel

''' <summary>
''' Base panel that holds a generation controller and an assignment controller. Derived controls
''' supply the actual behaviour by overriding Initialize and the other members.
''' </summary>
Public Class BaseVolumeGenerationAndAssignmentControl
    Inherits BaseGlobalDisplayUnitsControl

    ''' <summary>
    ''' The volume generation controller
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overridable ReadOnly Property GenerationController As AbstractVolumeGenerationController
        Get
            Return Me._generationController
        End Get
    End Property

    ''' <summary>
    ''' WithEvents lets derived controls handle this controller's events with Handles clauses.
    ''' The Hidden attributes keep the designer from writing these properties into
    ''' InitializeComponent.
    ''' </summary>
    Protected WithEvents _generationController As AbstractVolumeGenerationController

    ''' <summary>
    ''' The volume assignment controller
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overridable ReadOnly Property AssignmentController As BMEVolumeAssignmentController
        Get
            ' Returns Nothing until a derived control assigns _assignmentController. This base
            ' class never assigns it.
            Return Me._assignmentController
        End Get
    End Property

    ''' <summary>
    ''' The volume assignment controller
    ''' </summary>
    Protected WithEvents _assignmentController As BMEVolumeAssignmentController

    ''' <summary>
    ''' Initializes this control
    ''' </summary>
    ''' <param name="global_settings"></param>
    ''' <param name="generation_controller"></param>
    ''' <param name="assignment_controller"></param>
    Public Overridable Sub Initialize(ByVal global_settings As GlobalSettings, ByVal generation_controller As AbstractVolumeGenerationController, ByVal assignment_controller As BMEVolumeAssignmentController)

    End Sub

    ''' <summary>
    ''' Updates the strings shown by the controls
    ''' </summary>
    ''' <param name="global_settings">The global settings to use to convert the text</param>
    ''' <remarks></remarks>
    Public Overridable Sub UpdateStringMap(global_settings As GlobalSettings)

    End Sub
    Public Overridable ReadOnly Property HelpID() As TopicIds.HelpTopicIds
        Get
            ' Reading HelpID on any control that does not override it throws.
            Throw New NotImplementedException
        End Get
    End Property
End Class
