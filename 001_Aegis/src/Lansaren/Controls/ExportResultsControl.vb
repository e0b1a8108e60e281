' Binds a results grid to the export results held by a LansarenUploadController and reacts when
' that controller reports the end of its ring export. SetController must run first: it sets the
' controller field, the grid's data source and the event subscription, and the handler and the
' link code both read that field. When the export ends, the handler switches to the control's UI
' thread, shows the site link only for a positive stope value, and hides the progress display. The
' link click and the grid column layout are set up by two separate private methods.
Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar.SuperGrid.Style
Imports Aegis.Lansaren.Controllers
Imports calmeZo.UI.Controls.ProgressBars
Imports calmeZo.UI.Controls.Modules
Imports CalteNor.AwesomeGridEnumerations
Imports Lansaren.Api.Services
Namespace Lansaren.Controls
Public Class ExportResultsControl
#Region "Fields"

    Private _uploadController As LansarenUploadController


#End Region


#Region "Methods"
    ''' <summary>
    ''' Each call adds another handler to the given controller.
    ''' </summary>
    Friend Sub SetController(ByVal uploadController As LansarenUploadController)

        _uploadController = uploadController

        ResultsGrid.PrimaryGrid.DataSource = _uploadController.ExportResults

        AddHandler _uploadController.ExportRingsProcessEnded,
            New LansarenUploadController.ExportRingsProcessEndedEventHandler(AddressOf OnExportRingsProcessEnded)

    End Sub
    Private Sub OnExportRingsProcessEnded()
        ' Invoke runs the lambda synchronously on the thread that created the control, because
        ' WinForms controls may only be changed from that thread.
        Invoke(
            Sub()


                ' A stope value of zero or below keeps the link hidden, because SetDrivelink puts
                ' this value into the page URL.
                DriveLink.Visible = _uploadController.LansarenStope > 0

                UploadCircleProgressBar.Visible = False
                UploadProgressLabel.Visible = False

            End Sub)
    End Sub

    Private Sub SetDrivelink()
        ' The link area spans the whole label text, so a click anywhere on it raises LinkClicked.
        DriveLink.LinkArea = New LinkArea(0, DriveLink.Text.Length)

        AddHandler DriveLink.LinkClicked,
            Sub(sender, e)
                DriveLink.LinkVisited = True

                ' The values are read at click time. For example, site id 7 and stope 12 open
                ' SiteUrl followed by "/SiteMap/SiteDetails/7/StopeDetails/12#upload-section".
                System.Diagnostics.Process.Start(String.Format("{0}/SiteMap/SiteDetails/{1}/StopeDetails/{2}#upload-section", LansarenService.SiteUrl, _uploadController.LansarenSiteId, _uploadController.LansarenStope))

            End Sub

    End Sub


    Private Sub SetUpResultsGrid()
        ' With auto-generation off, only the three columns below appear. Their DataPropertyName
        ' values match the ResultsRow property names.
        ResultsGrid.PrimaryGrid.AutoGenerateColumns = False

        Dim resultNumberColumn As New GridColumn(My.Resources.UI_Strings.str_Result) With {
                                        .AutoSizeMode = ColumnAutoSizeMode.Fill,
                                        .DataPropertyName = "Status"
                                        }
        resultNumberColumn.CellStyles.Default.Alignment = Style.Alignment.MiddleCenter
        resultNumberColumn.EditorType = GetType(GridNumericUpDownEditControl)

        Dim messageResultColumn As New GridColumn(My.Resources.UI_Strings.str_Message1) With {
                                        .AutoSizeMode = ColumnAutoSizeMode.ColumnHeader,
                                        .DataPropertyName = "Message"
                                        }

        Dim linkColumn As New GridColumn("Link") With {
                                        .AutoSizeMode = ColumnAutoSizeMode.Fill,
                                        .DataPropertyName = "Link"
                                        }

        linkColumn.EditorType = GetType(GridTextBoxXEditControl)

        ' Columns appear in the order they are added: result, message, link.
        ResultsGrid.PrimaryGrid.Columns.Add(resultNumberColumn)
        ResultsGrid.PrimaryGrid.Columns.Add(messageResultColumn)
        ResultsGrid.PrimaryGrid.Columns.Add(linkColumn)

    End Sub

#End Region

End Class
End Namespace
