Imports DevComponents.DotNetBar

''' <summary>
''' The gallery of the report templates of one report type (project, scenario, ring set, blast), kept
''' as files in the type's template folder: picking a template applies it, new and edit open the
''' report editor (ReportNewOrEditInvoked), and copy, export, import and remove work on the files.
''' </summary>
Public Class ReportGalleryBuilder2
    Inherits FileBasedGalleryBuilder2(Of Report)

    Public Class ReportNewOrEditEventArgs
        Inherits EventArgs

        Public Sub New(item As Report, reportType As Report.ReportType, tag As Object)
            Me.Item = item
            Me.ReportType = reportType
            Me.Tag = tag
        End Sub

        ''' <summary>The template to edit; Nothing for a new one.</summary>
        Public ReadOnly Property Item As Report
        Public ReadOnly Property ReportType As Report.ReportType
        Public ReadOnly Property Tag As Object
    End Class

    Public Event ReportNewOrEditInvoked(sender As Object, e As ReportNewOrEditEventArgs)

    Private ReadOnly _reportType As Report.ReportType

    Public Sub New(reportType As Report.ReportType)
        MyBase.New(New UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of Report)(), My.Resources.UI_Strings.str_Report_Template, My.Resources.UI_Strings.str_Report_Template)
        _reportType = reportType
        _fileExtension = ProjectConstants.ReportBinaryExtension
        _filterText = My.Resources.UI_Strings.str_Report_Template
        UpdateCollection()
    End Sub

    Protected Overrides ReadOnly Property CanUseFiles As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>Rereads the templates of the type from their folder.</summary>
    Protected Overrides Sub UpdateCollection()
        _collection.Clear()
        Dim templates = ReportBinarySaveFactory.LoadReportTemplatesOfType(_reportType, String.Empty, False)
        If templates Is Nothing Then Return
        For Each template As Report In templates
            _collection.Add(template)
        Next
    End Sub

    Protected Overrides Sub OnItemNewOrEditInvoked(item As Report, tag As Object)
        RaiseEvent ReportNewOrEditInvoked(Me, New ReportNewOrEditEventArgs(item, _reportType, tag))
    End Sub

    Protected Overrides Sub SaveToFile(item As Report)
        ReportBinarySaveFactory.SaveToFile(item, item.FileName)
    End Sub

    Protected Overrides Sub SaveFileToLocation(item As Report, location As String)
        ReportBinarySaveFactory.SaveToFile(item, location)
    End Sub

    ''' <summary>Saves a copy of the template among the templates of its type, under a new file name.</summary>
    Protected Overrides Sub SaveFileToFolder(item As Report)
        ReportBinarySaveFactory.SaveReportTemplateOfType(item.Clone, _reportType, False, String.Empty)
        UpdateCollection()
    End Sub

    Protected Overrides Sub DeleteFromFile(item As Report)
        ReportBinarySaveFactory.DeleteFromFile(item)
    End Sub

    Protected Overrides Sub RemoveItem(item As Report)
        DeleteFromFile(item)
        MyBase.RemoveItem(item)
    End Sub

    ''' <summary>Reads a template file the user picks and keeps it among the templates of its type.</summary>
    Protected Overrides Sub importHandler(sender As Object, e As EventArgs)
        Using dlg As New OpenFileDialog With {.Filter = String.Format(My.Resources.UI_Strings.str_Filter_Name_Extension, _filterText, _fileExtension), .CheckFileExists = True}
            If dlg.ShowDialog() <> DialogResult.OK Then Return
            Dim template = ReportBinarySaveFactory.LoadFromFile(dlg.FileName)
            If template Is Nothing Then Return
            ReportBinarySaveFactory.SaveReportTemplateOfType(template, template.Type, False, String.Empty)
        End Using
        UpdateCollection()
        OnOtherActionCompleted()
    End Sub

End Class
