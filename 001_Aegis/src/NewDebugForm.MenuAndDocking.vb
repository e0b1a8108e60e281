Imports System.ComponentModel
Imports DevComponents.DotNetBar
Imports calmeZo.UI.Controls
Imports calmeZo.UI.Controls.Buttons
Imports calmeZo.UI.Controls.Dialogs
Imports calmeZo.UI.Controls.Modules
Imports SG = Stroma.Grid


Partial Public Class NewDebugForm
    Inherits ChildFormSuperClass
    Implements INotifyPropertyChanged

#Region "Fields"

    Private topGroupFont As System.Drawing.Font
    Private nestedGroupFont As System.Drawing.Font
    Private qnk As UUBase.Licensing.Entities.Milarex.VulcanLicense
    Private qnm As UUBase.Licensing.Entities.Milarex.VulcanLicenseCheckWorker
    Private debugGroups As System.Collections.Generic.Dictionary(Of String, System.Collections.Generic.List(Of DevComponents.DotNetBar.BaseItem))
    Private keepPreviewFormsOpen As Boolean

#End Region

    Private Sub qtx(sender As Object, e As EventArgs)
        If qnk Is Nothing Then
            output("")
            Return
        End If

        If Not qnk.IsSystemValid() Then
            output("Invalid Flexlm")
            Return
        End If

        ' While a worker exists, a further call only requests cancellation and starts nothing. qnm
        ' is not cleared in this method, so every later call only cancels until qnm is set back to
        ' Nothing.
        If qnm IsNot Nothing Then
            qnm.CancelAsync()
            Return
        End If

        qnm = New UUBase.Licensing.Entities.Milarex.VulcanLicenseCheckWorker(qnk)

        ' Progress reporting and both handlers are set up before RunWorkerAsync, so no progress or
        ' completion event is missed.
        qnm.WorkerReportsProgress = True
        AddHandler qnm.ProgressChanged, AddressOf quv
        AddHandler qnm.RunWorkerCompleted, AddressOf quw
        output("Checker initialization")
        ' 5000 is passed to the worker as its start argument.
        qnm.RunWorkerAsync(5000)
    End Sub

    Private Sub qty(form As Form)
        ' if docking is enabled, dock the form inside the preview panel,
        ' otherwise show the form as standalone window
        AddHandler form.FormClosing, AddressOf PreviewForm_FormClosing

        ' The handler is attached before either branch, so docked and standalone forms both report
        ' closing through PreviewForm_FormClosing.
        If m_autoDockForms Then
            ' A Form must stop being top-level before it can be added to another control's
            ' Controls collection. Otherwise Add throws ArgumentException.
            form.TopLevel = False
            ' A non-top-level form is not shown by Show, so it is made visible explicitly. It is
            ' placed at the panel's top-left corner.
            form.Visible = True
            form.Location = New Point(0, 0)
            panel_preview.Controls.Add(form)
            Return
        End If

        form.Show()
    End Sub

    ''' <summary>
    ''' Recursive routine to uncheck particular button across all sub-items
    ''' </summary>
    ''' <param name="button"></param>
    Private Sub qtz(button As DevComponents.DotNetBar.ButtonItem)
        Dim item As ButtonItem = Nothing

        ' With an empty panel nothing is unchecked and docked previews are left open.
        If item_panel_debug.Items.Count <> 0 Then
            For Each obj As Object In item_panel_debug.Items
                item = TryCast(obj, ButtonItem)
                If item IsNot Nothing Then
                    UncheckItems(item, button)
                End If
            Next
            ' Unless keepPreviewFormsOpen is set, unchecking also closes every form docked in the preview panel.
            If Not keepPreviewFormsOpen Then
                ClosePreviewForms()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Recursively uncheck items
    ''' </summary>
    ''' <param name="button"></param>
    Private Sub UncheckItems(item As ButtonItem, button As ButtonItem)
        Dim subItem As ButtonItem = Nothing

        ' but don't touch the given button itself
        If item IsNot button Then
            item.Checked = False
        End If

        ' in any case uncheck sub-items
        If item.SubItems.Count > 0 Then
            For Each obj As Object In item.SubItems
                subItem = TryCast(obj, ButtonItem)
                If subItem IsNot Nothing Then
                    UncheckItems(subItem, button)
                End If
            Next
        End If
    End Sub

    Private Sub ClosePreviewForms()
        Dim previewForm As Form = Nothing

        Dim previewControls(panel_preview.Controls.Count - 1) As Control
        panel_preview.Controls.CopyTo(previewControls, 0)
        For Each obj As Object In previewControls
            previewForm = TryCast(obj, Form)
            If previewForm IsNot Nothing Then
                previewForm.Close()
            End If
        Next
    End Sub


    Private Function quc(text As String, handler As ButtonActionHandler, Optional autoCheck As Boolean = True) As ButtonItem

        ' The format receives an empty string as {0} and the caption as {1}. The raw text is kept
        ' as the item's second constructor argument.
        Dim item As New DevComponents.DotNetBar.ButtonItem(String.Format(My.Resources.UI_Strings.str_MenuItem_StringFormat, "", text), text)
        If autoCheck Then
            item.AutoCheckOnClick = True
        Else
            item.AutoCheckOnClick = False
        End If
        ' The delegate is wrapped through Invoke, so the handler must take the (sender, e) pair of
        ' an EventHandler.
        AddHandler item.Click, New System.EventHandler(AddressOf handler.Invoke)
        item.Checked = False
        Return item

    End Function

    Private Function qud(text As String) As DevComponents.DotNetBar.ButtonItem

        Dim item As New DevComponents.DotNetBar.ButtonItem(String.Format(My.Resources.UI_Strings.str_MenuItem_StringFormat, "", text), text)
        item.AutoExpandOnClick = True
        item.Checked = False
        Return item

    End Function

    Private Sub que(ByRef parent As ButtonItem, text As String, handler As ButtonActionHandler, Optional autoCheck As Boolean = True)
        ' add submenu items
        parent.SubItems.Add(quc(text, handler, autoCheck))
    End Sub


    ''' <summary>
    ''' Adds a group header
    ''' </summary>
    ''' <param name="parent"></param>
    ''' <param name="text"></param>
    ''' <remarks>Do not add level-0 headers by this method! They already exists</remarks>
    Private Sub que(parent As DevComponents.DotNetBar.ButtonItem, text As String)
        ' add group header
        Dim header As DevComponents.DotNetBar.LabelItem

        header = New DevComponents.DotNetBar.LabelItem(String.Format(My.Resources.UI_Strings.str_MenuItem_StringFormat, "", text), text)
        ' Nested group labels use nestedGroupFont. Top-level group labels built in qug use topGroupFont instead.
        header.Font = nestedGroupFont
        header.BackColor = Color.LightGray
        parent.SubItems.Add(header)
    End Sub


    ''' <summary>
    ''' Clear the control 
    ''' </summary>
    Private Sub UndockPreviewForm()
        ' show the docked form as standalone window again
        If panel_preview.Controls.Count > 0 AndAlso TypeOf panel_preview.Controls.Item(0) Is Form Then
            Dim previewForm As Form = CType(panel_preview.Controls.Item(0), Form)
            panel_preview.Controls.Clear()
            ' TopLevel is set back to True before Show, because a non-top-level form would not
            ' open as its own window. Location (0, 0) now means the screen's top-left corner.
            previewForm.TopLevel = True
            previewForm.Location = New Point(0, 0)
            previewForm.Show()
        End If
    End Sub


    Private Sub qug(group As String, button As ButtonItem)
        ' The first button of a group creates its list with the header label at index 0, so the
        ' header always precedes the buttons. Later buttons are appended in call order, and
        ' duplicates are not checked. debugGroups must exist before the first call.
        If debugGroups.ContainsKey(group) Then
            debugGroups(group).Add(button)
        Else
            ' need initial creation
            Dim items As New List(Of DevComponents.DotNetBar.BaseItem)
            Dim header As DevComponents.DotNetBar.LabelItem
            header = New DevComponents.DotNetBar.LabelItem(String.Format(My.Resources.UI_Strings.str_MenuItem_StringFormat, "", group), group)
            header.Font = topGroupFont
            items.Add(header)
            items.Add(button)
            debugGroups.Add(group, items)
        End If
    End Sub

    Private Sub AddGroupsToPanel()

        For Each pair As System.Collections.Generic.KeyValuePair(Of String, System.Collections.Generic.List(Of DevComponents.DotNetBar.BaseItem)) In debugGroups

            ' Each group's list is added header first, then its buttons. The panel is not cleared
            ' here, so every call adds all groups again.
            item_panel_debug.Items.AddRange(pair.Value.ToArray)
        Next
    End Sub

    Private Sub AddDrawingsGroup()
        ' group header
        Dim header As DevComponents.DotNetBar.ButtonItem = qud("")
        ' autoCheck is False, so these test buttons do not stay checked after a click.
        que(header, "DrawingsImportExport", AddressOf DrawingsImportExport_Click, False)
        que(header, "Compile", AddressOf Compile_Click, False)
        que(header, "Test", AddressOf Test_Click, False)
        que(header, "Validate", AddressOf Validate_Click, False)
        que(header, "Solid Generator", AddressOf SolidGenerator_Click, False)
        ' The submenu button has empty text. It is shown under the "Drawings" label that qug
        ' creates.
        qug("Drawings", header)
    End Sub

    Private Sub DrawingsImportExport_Click(sender As Object, e As EventArgs)
        Dim text As String, caption As String

        text = ""
        caption = ""

        calmeZo.UI.Controls.Dialogs.CustomMessageBox.Show(
            Me,
            text,
            caption,
            MessageType.Info,
            Nothing, Nothing, Nothing, Nothing, False,
            FormStartPosition.CenterParent
        )
    End Sub

    Private Sub Compile_Click(sender As Object, e As EventArgs)
        Dim openLocationAction As Func(Of CustomActionResult)
        Dim saveAsAction As Func(Of CustomActionResult)
        Dim defaultAction As Func(Of CustomActionResult)
        Dim buttons As List(Of calmeZo.UI.Controls.Buttons.CustomButtonDefinition)
        Dim text As String
        Dim message As String

        openLocationAction = AddressOf OpenLocationResult
        saveAsAction = AddressOf SaveAsResult
        defaultAction = AddressOf DefaultResult

        buttons = New List(Of calmeZo.UI.Controls.Buttons.CustomButtonDefinition)
        buttons.Add(New CustomButtonDefinition(
            My.Resources.UI_Strings.str_Save_As,
            saveAsAction))
        ' дополнительная опция для открытия расположения папки для отладки
        buttons.Add(New CustomButtonDefinition(
            My.Resources.UI_Strings.str_Open_File_Location1,
            openLocationAction))
        ' This Cancel entry has no action attached.
        buttons.Add(New CustomButtonDefinition(
            calmeZo.GlobalResources.Localizable.Dialogs.str_Cancel, Nothing))
        text = ""

        ' Environment.NewLine is supplied as {0}, so the resource string controls where line
        ' breaks fall.
        message = String.Format(
            My.Resources.UI_Strings.str_debug_scripter_verifier_dialog_questions,
            Environment.NewLine
        )
        CustomMessageBox.Show(
            Me,
            text,
            message,
            MessageType.Info,
            buttons,
            defaultAction,
            Nothing,
            buttons(1),
            True,
            FormStartPosition.CenterParent
        )
    End Sub

    Private Sub Test_Click(sender As Object, e As EventArgs)
        Dim okAction As Func(Of CustomActionResult)
        Dim cancelAction As Func(Of CustomActionResult)
        Dim okButton As CustomButtonDefinition
        Dim cancelButton As CustomButtonDefinition
        Dim openButton As CustomButtonDefinition

        okAction = AddressOf VerifierOkResult
        cancelAction = AddressOf VerifierCancelResult
        okButton = New CustomButtonDefinition(
            My.Resources.UI_Strings.str_OK, okAction)
        cancelButton = New CustomButtonDefinition(
            calmeZo.GlobalResources.Localizable.Dialogs.str_Cancel, cancelAction)
        ' This button has no action attached.
        openButton = New CustomButtonDefinition(
            My.Resources.UI_Strings.str_open_ssl_opened_textfile,
            Nothing)

        Dim msg As String = ""
        Dim title As String = My.Resources.UI_Strings.str_debug_scripter_verifier_title
        CustomMessageBox.Show(
            Me,
            msg,
            title,
            MessageType.Question,
            New CustomButtonDefinition() {okButton, openButton, cancelButton},
            Nothing,
            cancelButton,
            okButton,
            False,
            FormStartPosition.CenterParent
        )
    End Sub

    Private Sub Validate_Click(sender As Object, e As EventArgs)
        ' ask if we can close current test object
        ' close object only if unsafed changes will be ignored
        Dim result As calmeZo.UI.Controls.Dialogs.CustomActionResult

        result = CustomMessageBox.ShowDiscardChangesDialog(
            ParentForm,
            "Test the compiled output?"
        )

        ' Results other than OK, Yes and No show nothing.
        If result.Result = ButtonPressed.OK Then
            MessageBox.Show("Nothing done then")
        ElseIf result.Result = ButtonPressed.Yes Then
            MessageBox.Show("Reload required ")
        ElseIf result.Result = ButtonPressed.No Then
            MessageBox.Show("Nothing done")
        End If
    End Sub

    Private Sub SolidGenerator_Click(sender As Object, e As EventArgs)
        Dim result As calmeZo.UI.Controls.Dialogs.CustomActionResult

        ' close last file
        result = CustomMessageBox.ShowSaveChangesDialog(ParentForm, "Test the compiled output?", "Close active file")
        ' Any result not listed below shows nothing.
        If result.Result = ButtonPressed.Cancel Then
            MessageBox.Show("")
        ElseIf result.Result = ButtonPressed.Retry Then
            MessageBox.Show("")
        ElseIf result.Result = ButtonPressed.Yes Then
            MessageBox.Show("Reload required ")
        ElseIf result.Result = ButtonPressed.No Then
            MessageBox.Show("Nothing done")
        End If
    End Sub

    Private Sub CloseForm_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub


#Region "Handlers of the tools above"

    ''' <summary>A form shown in the preview panel that closes leaves the panel.</summary>
    Private Sub PreviewForm_FormClosing(sender As Object, e As FormClosingEventArgs)
        Dim form As Form = TryCast(sender, Form)
        If form IsNot Nothing AndAlso panel_preview.Controls.Contains(form) Then
            panel_preview.Controls.Remove(form)
        End If
    End Sub

    ''' <summary>The licence check worker's progress, written to the output pane.</summary>
    Private Sub quv(sender As Object, e As ProgressChangedEventArgs)
        output(e.ProgressPercentage.ToString(Globalization.CultureInfo.InvariantCulture) & " %")
    End Sub

    ''' <summary>
    ''' The licence check worker ended: its error or result is written out, and the next click
    ''' starts a new worker (qtx only cancels while one exists).
    ''' </summary>
    Private Sub quw(sender As Object, e As RunWorkerCompletedEventArgs)
        qnm = Nothing
        If e.Error IsNot Nothing Then
            output(e.Error.Message)
        ElseIf Not e.Cancelled Then
            output(Convert.ToString(e.Result, Globalization.CultureInfo.InvariantCulture))
        End If
    End Sub

    ''' <summary>The message box test's "open location" button: the box stays open.</summary>
    Private Function OpenLocationResult() As CustomActionResult
        Return New CustomActionResult(False)
    End Function

    ''' <summary>The message box test's "save as" button: the box closes with SaveAs.</summary>
    Private Function SaveAsResult() As CustomActionResult
        Return New CustomActionResult(True, ButtonPressed.SaveAs)
    End Function

    ''' <summary>The message box test's default action: the box closes.</summary>
    Private Function DefaultResult() As CustomActionResult
        Return New CustomActionResult(True)
    End Function

    ''' <summary>The verifier test's OK button: the box closes with Ok.</summary>
    Private Function VerifierOkResult() As CustomActionResult
        Return New CustomActionResult(True, ButtonPressed.Ok)
    End Function

    ''' <summary>The verifier test's Cancel button: the box closes with Cancel.</summary>
    Private Function VerifierCancelResult() As CustomActionResult
        Return New CustomActionResult(True, ButtonPressed.Cancel)
    End Function

#End Region

End Class
