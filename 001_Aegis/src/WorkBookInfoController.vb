' Exposes a workbook's file header as display strings and a saved flag for data binding. Every
' getter reads the same _workbook field and falls back to a default when the workbook or its
' header is absent. A header change on the workbook is passed to WorkbookPropertyChangedHandler,
' which raises change notifications for all five derived properties, so bound views read them
' again.
Imports System.ComponentModel

Public Class WorkbookInfoController
    Implements INotifyPropertyChanged
    Public Const PI_FULL_PATH As String = "FullPath"

    ''' <summary>
    ''' The string spells the property name exactly as the property declares it, because binding
    ''' matches names verbatim.
    ''' </summary>
    Public Const PI_IS_WORKBOOK_SAVED As String = "isWorbookSaved"
    Public Const PI_CREATED As String = "Created"
    Public Const PI_MODIFIED As String = "Modified"
    Public Const PI_CREATED_BY As String = "CreatedBy"
#Region "INotifyPropertyChanged"
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    Public Sub OnPropertyChanged(ByVal str As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(str))
    End Sub


#End Region

    Private _workbook As BreakWorkbook

    Public ReadOnly Property FullPath As String
        Get
            ' The resource fallback applies only when the workbook or header is missing. A header
            ' whose FullPath is empty returns that empty path, while isWorbookSaved reports False
            ' for it.
            If _workbook IsNot Nothing AndAlso _workbook.CurrentWorkbookFileHeader IsNot Nothing Then
                Return _workbook.CurrentWorkbookFileHeader.FullPath
            End If
            Return My.Resources.UI_Strings.str_not_saved
        End Get
    End Property
    Public ReadOnly Property isWorbookSaved As Boolean
        Get
            ' True only when a workbook, a header and a non-empty path all exist.
            Return _workbook IsNot Nothing AndAlso _workbook.CurrentWorkbookFileHeader IsNot Nothing AndAlso Not String.IsNullOrEmpty(_workbook.CurrentWorkbookFileHeader.FullPath)
        End Get
    End Property

    ''' <summary>
    ''' Without a workbook file header these return an empty string. Times are
    ''' converted to local time and formatted with the current culture.
    ''' </summary>
    Public ReadOnly Property Created As String
        Get
            If _workbook Is Nothing OrElse _workbook.CurrentWorkbookFileHeader Is Nothing Then Return String.Empty
            Return _workbook.CurrentWorkbookFileHeader.CreatedDate.ToLocalTime().ToString()
        End Get
    End Property

    Public ReadOnly Property Modified As String
        Get
            If _workbook Is Nothing OrElse _workbook.CurrentWorkbookFileHeader Is Nothing Then Return String.Empty
            Return _workbook.CurrentWorkbookFileHeader.LastModified.ToLocalTime().ToString()
        End Get
    End Property
    Public ReadOnly Property CreatedBy As String
        Get
            If _workbook Is Nothing OrElse _workbook.CurrentWorkbookFileHeader Is Nothing Then Return String.Empty
            Return _workbook.CurrentWorkbookFileHeader.Owner
        End Get
    End Property
    ''' <summary>
    ''' Reacts only to the current file header changing. Each property here derives from that
    ''' header, so all five are raised, and any other property name is ignored.
    ''' </summary>
    Public Sub WorkbookPropertyChangedHandler(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        If e.PropertyName = BreakWorkbook.PI_CURRENT_WORKBOOK_FILE_HEADER Then
            OnPropertyChanged(PI_IS_WORKBOOK_SAVED)
            OnPropertyChanged(PI_FULL_PATH)
            OnPropertyChanged(PI_CREATED_BY)
            OnPropertyChanged(PI_CREATED)
            OnPropertyChanged(PI_MODIFIED)

        End If
    End Sub
End Class
