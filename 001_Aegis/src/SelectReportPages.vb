' Shows a modal dialog that lists report pages as checkboxes so the user can pick a subset, which
' is then available through SelectedPages. The constructor stores the pages and builds the list: a
' leading select-all entry with no Tag, followed by one entry per page whose Tag is that page.
' Checking the select-all entry copies its state to every page entry. When the dialog closes with
' OK, the checked page entries are collected in list order.
Imports System.ComponentModel
Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar
Imports calmeZo.Aegis.Base

Public Class SelectReportPages

    ''' <summary>
    ''' Pages supplied by the caller; each one becomes one list entry, in the same order.
    ''' </summary>
    Private mpretained As List(Of ReportPage)

    Public Sub New(pages As List(Of ReportPage))
        MyBase.New()

        ' Stays Nothing unless the dialog closes with OK and at least one entry is checked.
        Me.SelectedPages = Nothing
        Me.Icon = My.Resources.AEGIS

        InitializeComponent()

        Me.mpretained = pages
        InitUI()
    End Sub


    ''' <summary>
    ''' Runs for both buttons and for the window's close box; any result other than OK leaves
    ''' SelectedPages as Nothing.
    ''' </summary>
    Private Sub Me_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        If Me.DialogResult = DialogResult.OK Then

            ' If nothing is checked, SelectedPages keeps the Nothing set by the constructor; if
            ' only the select-all entry is checked, the result is an empty list.
            If Me.PagesListbox.CheckedItems.Count > 0 Then
                Me.SelectedPages = New List(Of ReportPage)
                For Each chkitem As ListBoxItem In Me.PagesListbox.CheckedItems

                    ' The select-all entry carries no Tag, so it is skipped here.
                    If chkitem.Tag Is Nothing Then
                        Continue For
                    End If

                    Me.SelectedPages.Add(DirectCast(chkitem.Tag, ReportPage))
                Next


            End If

        Else
            Me.SelectedPages = Nothing
        End If

    End Sub

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Public Property SelectedPages As List(Of ReportPage)

    Private Sub InitUI()

        ' Count is used as a condition, so a null or empty list leaves the listbox empty and
        ' attaches no check handler.
        If mpretained IsNot Nothing AndAlso mpretained.Count Then


            Me.PagesListbox.CheckBoxesVisible = True
            Me.PagesListbox.SelectionMode = DevComponents.DotNetBar.eSelectionMode.None
            Me.PagesListbox.FadeEffect = True
            ' Added first and left without a Tag, which is how pagechk and FormClosing tell it
            ' apart from the pages.
            Me.PagesListbox.Items.Add(BuildListboxItem(My.Resources.UI_Strings.str_Select_Unselect_All))

            Dim idx As Integer = 1
            For Each pg As ReportPage In mpretained

                ' Labels are numbered from 1; for three pages the entries are formatted through
                ' str_Page with 1, 2 and 3.
                Dim newitem As ListBoxItem = BuildListboxItem(String.Format(My.Resources.UI_Strings.str_Page, idx))
                newitem.Tag = pg
                If idx = 1 Then
                    ' Draws a group separator between the select-all entry and the first page.
                    newitem.BeginGroup = True
                End If
                Me.PagesListbox.Items.Add(newitem)
                idx += 1


            Next


            AddHandler Me.PagesListbox.ItemCheck, AddressOf pagechk


        End If

    End Sub

    Private Function BuildListboxItem(text As String) As ListBoxItem

        Return New ListBoxItem() With {.Text = text, .HotTracking = True}

    End Function

    Private Sub pagechk(ps As Object, ea As ListBoxAdvItemCheckEventArgs)

        Dim par As ListBoxItem

        If TypeOf ea.Item Is ListBoxItem Then
            par = ea.Item

            ' Mirrors the check state in the selection highlight, because SelectionMode None keeps
            ' the user from selecting items directly.
            par.SetIsSelected(par.CheckState = CheckState.Checked, eEventSource.Code)

            ' Only the untagged select-all entry cascades; checking a page entry affects that
            ' entry alone.
            If par.Tag Is Nothing Then

                For Each chkitem As Object In Me.PagesListbox.Items

                    If TypeOf chkitem Is ListBoxItem Then
                        Dim subitm As ListBoxItem = DirectCast(chkitem, ListBoxItem)
                        If subitm.Tag IsNot Nothing Then

                            ' Copies the select-all state to every page entry; for example,
                            ' unchecking select-all clears the checks on all pages.
                            subitm.CheckState = par.CheckState
                            subitm.SetIsSelected(par.CheckState = CheckState.Checked, eEventSource.Code)
                        End If
                    End If

                Next
            End If
        End If
    End Sub

    Private Sub Help__help_button_clicked(sender As Object, e As CancelEventArgs) Handles MyBase.HelpButtonClicked

        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_SELECT_REPORT_PAGES_WINDOW)

    End Sub

End Class
