' Base for display-unit controls that expose a controller: subclasses override the protected
' _controller property, and BaseController publishes it read-only.
Imports System.Windows.Forms

Public Class ControlledControl
    Inherits BaseGlobalDisplayUnitsControl

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(globalsettings As GlobalSettings)
        MyBase.New(globalsettings)
    End Sub

    Public ReadOnly Property BaseController As AbstractBaseController
        Get
            Return _controller
        End Get
    End Property


    ''' <summary>
    ''' Overridable so each subclass can supply its own controller.
    ''' </summary>
    Protected Overridable Property _controller As AbstractBaseController

End Class
