' Supplies the ribbon form's shared, lazily created logger and the PropertyChanged notification
' that members raise through OnPropertyChanged.
Imports System.ComponentModel
Imports calmeZo.Utilities.Logging
Imports Serilog

Partial Public Class Main
    Inherits DevComponents.DotNetBar.Office2007RibbonForm
    Implements IParentForm
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' This class maintains the properties dealing with the general interaction of the ribbon, nothing else
    ''' </summary>

    Private Shared ReadOnly Property Logger As ILogger
        Get
            ' The logger is fetched from LogManager on first access, and that same instance is
            ' returned on every later access.
            If _logger Is Nothing Then
                _logger = LogManager.GetLogger(Of Main)()
            End If
            Return _logger
        End Get
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub OnPropertyChanged(ByVal propertyName As String)
        ' RaiseEvent does nothing when no handler is attached, so this can be called before
        ' anything has subscribed.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Public Property ApplicationReadyToContinue() As Boolean

End Class
