' Builds a one-page landscape PrintDocument showing a captured image of a form, with a centred
' title and a footer holding the print time and the creator's name. It also offers a preview
' dialog and print dialogs for such documents. CreatePrintableFormDocument captures the form once,
' when it is called, so the printout shows the form as it was then. The preview subclass replaces
' its own print button so that printing goes through DisplayPrintDialog, where the user picks a
' printer. Both DisplayPrintDialog overloads match the paper size, show the dialog, copy the
' chosen settings back and print; the ReportPrintDocument overload also asks for a typed page
' range when Selection is chosen.
Imports System.Drawing.Printing
Imports System.Drawing.Text


Namespace Common

    Public NotInheritable Class PrintHelper

        Private Sub New()

            ' no instances for this class
        End Sub

        ''' <summary>
        ''' Creates a PrintDocument that prints a captured image of the given form.
        ''' </summary>
        ''' <param name="f">The form to be printed.</param>
        ''' <param name="createdBy">The name printed as the creator of the document.</param>
        ''' <returns>The PrintDocument ready to print, or Nothing if no form was given.</returns>
        Public Shared Function CreatePrintableFormDocument(ByVal f As Form, createdBy As String) As PrintDocument
            ' A missing form yields Nothing, and DisplayPrintPreview and DisplayPrintDialog both
            ' return at once on Nothing, so the result can be passed to them unchecked.
            If f Is Nothing Then Return Nothing

            Dim doc As New PrintDocument()
            doc.DefaultPageSettings.Landscape = True
            doc.DefaultPageSettings.Margins = New Margins(20, 20, 20, 20)

            ' The capture happens here, outside the handler, so every page drawn for this
            ' document, including reprints from the preview, reuses this one image.
            Dim captured_image = ScreenCapture.Capture(f)

            ' The handler draws a single page and never sets HasMorePages, so each print job is
            ' one page.
            AddHandler doc.PrintPage, Sub(sender As Object, e As PrintPageEventArgs)
                                          Dim rect As Rectangle = e.MarginBounds

                                          'draw title

                                          Dim font As New Font(FontFamily.GenericSansSerif, 16.0F)
                                          Dim str = String.Format("{0} {1}", f.Text, My.Resources.UI_Strings.str_Window)
                                          Dim sz = e.Graphics.MeasureString(str, font)
                                          ' Centres the title in the margin bounds: X = rect.X +
                                          ' rect.Width/2 - textWidth/2, e.g. X 20, width 1060 and
                                          ' text 300 wide gives 20 + 530 - 150 = 400.
                                          Dim location = New PointF(Convert.ToSingle((rect.Width / 2) - sz.Width / 2.0F) + rect.X, Convert.ToSingle(rect.Y))
                                          e.Graphics.DrawString(str, font, Brushes.Black, location)
                                          font.Dispose()

                                          'draw signature

                                          Dim n = Now.ToString("MM/dd/yyyy hh:mm:ss")
                                          Dim f2 As New Font(FontFamily.GenericSansSerif, 8.75F)
                                          Dim sz2 = e.Graphics.MeasureString(n, f2)
                                          ' The timestamp is centred the same way and its Y is the
                                          ' bottom margin minus the text height, so its lower edge
                                          ' rests on the bottom margin.
                                          Dim location1 = New PointF(Convert.ToSingle((rect.Width / 2) - sz2.Width / 2.0F) + rect.X, Convert.ToSingle(rect.Size.Height + rect.Y) - sz2.Height)
                                          e.Graphics.DrawString(n, f2, Brushes.Gray, location1)

                                          Dim str2 = String.Format(My.Resources.UI_Strings.str_Generated_by, createdBy)
                                          Dim sz3 = e.Graphics.MeasureString(str2, f2)
                                          ' The creator line uses the same font and the same Y
                                          ' rule as the timestamp but is left-aligned at the
                                          ' margin, sharing the footer row.
                                          Dim location2 = New PointF(Convert.ToSingle(rect.X), Convert.ToSingle(rect.Size.Height + rect.Y) - sz3.Height)
                                          e.Graphics.DrawString(str2, f2, Brushes.Gray, location2)
                                          f2.Dispose()

                                          ' The image area is the margin bounds minus the title
                                          ' height at the top and the creator-line height at the
                                          ' bottom, e.g. 770 tall with a 25 title and a 14 footer
                                          ' leaves 731, starting 25 below the top margin.
                                          Dim imageRect As Rectangle = New Rectangle(rect.X, rect.Y + Convert.ToInt32(sz.Height), rect.Width, rect.Height - Convert.ToInt32(sz.Height) - Convert.ToInt32(sz3.Height))
                                          'draw image

                                          Dim offset As Point = New Point()

                                          ' Only an image strictly smaller than the area in both
                                          ' dimensions is drawn at its own pixel size, centred
                                          ' horizontally and top-aligned; Return leaves only this
                                          ' handler.
                                          If captured_image.Width < imageRect.Width AndAlso captured_image.Height < imageRect.Height Then
                                              offset.X = Convert.ToInt32((imageRect.Width - captured_image.Width) / 2 + imageRect.X)
                                              offset.Y = imageRect.Y
                                              Dim rect2 As Rectangle = New Rectangle(offset, New Size(captured_image.Width, captured_image.Height))
                                              e.Graphics.DrawImage(captured_image, rect2)
                                              Return
                                          End If

                                          ' Larger images are resized to the area's size, and the
                                          ' offset below is computed from the returned image's
                                          ' actual width, so a result narrower than the area is
                                          ' still centred.
                                          Dim im As Image = ScreenCapture.ResizeImage(captured_image, imageRect.Size, True)
                                          offset.X = Convert.ToInt32((imageRect.Width - im.Width) / 2 + imageRect.X)
                                          offset.Y = imageRect.Y
                                          Dim rect3 As Rectangle = New Rectangle(offset, New Size(im.Width, im.Height))
                                          e.Graphics.DrawImage(im, rect3)
                                          ' The identity check keeps the shared capture from being
                                          ' disposed if ResizeImage hands back the same image,
                                          ' since later pages still draw it.
                                          If im IsNot captured_image Then im.Dispose()


                                      End Sub

            Return doc

        End Function

        ''' <summary>
        ''' Displays the print preview dialog of your PrintDocument produced by, e.g., CreatePrintableFormDocument.
        ''' </summary>
        ''' <param name="doc">The PrintDocument to show the print preview dialog for.</param>
        Public Shared Sub DisplayPrintPreview(ByVal doc As PrintDocument)
            If doc Is Nothing Then Return

            ' The Using block disposes the preview once it closes; printing from inside it goes
            ' through the replaced button in PrintPreviewPrintButton.
            Using dlg As New PrintPreviewPrintButton With {.Document = doc}
                dlg.ShowDialog()
            End Using
        End Sub

        ''' <summary>
        ''' Shows a PrintDialog to the user allowing them to modify settings of the PrintDocument.
        ''' </summary>
        ''' <param name="doc">The PrintDocument to modify.</param>
        Public Shared Sub DisplayPrintDialog(ByVal doc As PrintDocument)
            If doc Is Nothing Then Return

            Dim dlg As New PrintDialog()
            dlg.Document = doc
            ' The dialog is handed the document's own PrinterSettings object, so choices made in
            ' the dialog land on that object.
            dlg.PrinterSettings = doc.PrinterSettings

            'Prep Network available!
            dlg.ShowNetwork = True
            dlg.AllowCurrentPage = True
            dlg.AllowSelection = True
            dlg.AllowPrintToFile = True
            dlg.AllowSomePages = True

            'select the matching PaperSize
            Dim ps As PaperSize

            ' Paper sizes are matched by width and height rather than by object, so the printer's
            ' own entry for the same size gets selected; with no match the document keeps its
            ' current size.
            For Each ps In dlg.PrinterSettings.PaperSizes
                If ps.Height = doc.DefaultPageSettings.PaperSize.Height And ps.Width = doc.DefaultPageSettings.PaperSize.Width Then
                    doc.DefaultPageSettings.PaperSize = ps
                    dlg.PrinterSettings.DefaultPageSettings.PaperSize = ps
                    Exit For
                End If
            Next


            Try
                ' Settings are copied back and Print is called only on OK; on cancel the document
                ' keeps only the paper-size match made above.
                If dlg.ShowDialog() = DialogResult.OK Then
                    doc.PrinterSettings = dlg.PrinterSettings
                    doc.DefaultPageSettings = dlg.PrinterSettings.DefaultPageSettings
                    doc.Print()
                End If
            Catch ex As Exception
                ' Any exception from the dialog or from printing ends here with a message naming
                ' the chosen printer, and is not passed on to the caller.
                MessageBox.Show(String.Format(My.Resources.UI_Strings.str_There_was_an_issue_printing_to_Please, dlg.PrinterSettings.PrinterName))
            End Try
            dlg.Dispose()

        End Sub

        ''' <summary>
        ''' Shows a PrintDialog to the user allowing them to modify settings of the PrintDocument.
        ''' </summary>
        ''' <param name="doc">The PrintDocument to modify.</param>
        Public Shared Sub DisplayPrintDialog(ByVal doc As ReportPrintDocument)
            If doc Is Nothing Then Return

            Dim dlg As New PrintDialog()
            dlg.Document = doc
            dlg.PrinterSettings = doc.PrinterSettings

            'Prep Network available!
            dlg.ShowNetwork = True
            dlg.AllowCurrentPage = True


            dlg.AllowSelection = True
            dlg.AllowPrintToFile = True
            dlg.AllowSomePages = True

            'select the matching PaperSize
            Dim ps As PaperSize

            For Each ps In dlg.PrinterSettings.PaperSizes
                If ps.Height = doc.DefaultPageSettings.PaperSize.Height And ps.Width = doc.DefaultPageSettings.PaperSize.Width Then
                    doc.DefaultPageSettings.PaperSize = ps
                    dlg.PrinterSettings.DefaultPageSettings.PaperSize = ps
                    Exit For
                End If
            Next


            Try
                If dlg.ShowDialog() = DialogResult.OK Then
                    ' For Selection the user types a range instead, prefilled from the current
                    ' FromPage and ToPage, e.g. "1-3".
                    If dlg.PrinterSettings.PrintRange = Printing.PrintRange.Selection Then
                        Dim selection As String = String.Format("{0:0}-{1:0}", doc.PrinterSettings.FromPage, doc.PrinterSettings.ToPage)
                        selection = calmeZo.UI.Controls.Dialogs.DialogFactory.InputBox(My.Resources.UI_Strings.str_Enter_the_page_numbers_and_ranges, My.Resources.UI_Strings.str_Page_Range_Input, selection, False)
                        ' An empty or cancelled input ends without printing; the Return still runs
                        ' the Finally block, so the dialog is disposed.
                        If String.IsNullOrEmpty(selection) Then Return
                        ' The typed range is stored on the document before the settings are copied
                        ' back and Print is called.
                        doc.CustomRangeSelection = selection
                    End If

                    doc.PrinterSettings = dlg.PrinterSettings
                    doc.DefaultPageSettings = dlg.PrinterSettings.DefaultPageSettings
                    doc.Print()
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format(My.Resources.UI_Strings.str_There_was_an_issue_printing_to_Please, dlg.PrinterSettings.PrinterName))
            Finally
                dlg.Dispose()
            End Try

        End Sub

        Private Class PrintPreviewPrintButton
            Inherits PrintPreviewDialog

            ''' <summary>
            ''' The stock preview print button prints straight to the current printer, so it is
            ''' swapped for one that opens the print dialog first.
            ''' </summary>
            Private Sub PrintPreviewPrintButton_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyClass.Shown

                'Change the default Print Button
                Dim ts As ToolStrip = CType(Me.Controls("ToolStrip1"), ToolStrip)
                ' Mono's preview has a tool bar instead, whose print button prints nothing and whose preview leaves its
                ' own print controller on the document: that button shows the print dialog too, printing to the printer.
                If ts Is Nothing Then
                    ' Single throws unless exactly one ToolBar is present; its first button is
                    ' treated as the print button.
                    Dim bar = Me.Controls.OfType(Of ToolBar)().Single()
                    AddHandler bar.ButtonClick, Sub(s, args)
                                                    If args.Button IsNot bar.Buttons(0) Then Return
                                                    Me.Document.PrintController = New StandardPrintController()
                                                    PrintClicked(s, args)
                                                End Sub
                    Return
                End If
                Dim oldButton As ToolStripButton = CType(ts.Items("PrintToolStripButton"), ToolStripButton)
                Dim newButton As New ToolStripButton

                With oldButton
                    ' Items.Add creates a button with the old text and image and wires
                    ' PrintClicked to its click; Insert then moves it to the first position, where
                    ' the old button sat.
                    newButton = CType(ts.Items.Add(.Text, .Image, AddressOf PrintClicked), ToolStripButton)
                    newButton.DisplayStyle = ToolStripItemDisplayStyle.Image
                    ts.Items.Insert(0, newButton)
                End With

                ' Removing the old button leaves only the new print button, so no click can bypass
                ' the print dialog.
                ts.Items.Remove(oldButton)

            End Sub


            Private Sub PrintClicked(ByVal sender As Object, ByVal e As EventArgs)

                ' Document is declared as PrintDocument, so a ReportPrintDocument is cast to reach
                ' its own overload.
                If TypeOf Me.Document Is ReportPrintDocument Then
                    DisplayPrintDialog(CType(Me.Document, ReportPrintDocument))
                Else
                    DisplayPrintDialog(Me.Document)
                End If

            End Sub

        End Class


    End Class

End Namespace
