' Runs an options window whose sections, filled into _subSections by derived forms, are merged by
' AddControls into one tab control and one navigation tree. Picking a tree node shows that node's
' tab and turns the help button on when the panel's section has a positive help id. A close first
' goes through OnFormClosing, which may cancel it, and then OnClosed disposes each section and
' reverts it unless the result is OK. A shared counter stops Show from opening a second window
' while one is counted as open.
Imports System.ComponentModel
Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar
Imports calmeZo.UI.Controls.Dialogs
Imports calmeZo.UI.Controls.Modules
Imports CalteNor.Extensions

Public Class AbstractTreeBasedOptionsForm

    ''' <summary>
    ''' Derived forms fill this before calling AddControls. With an empty list there is no discard
    ''' prompt and nothing to revert.
    ''' </summary>
    Protected _subSections As List(Of AbstractTreeBasedOptionsSection)

    Public Sub New()
        Me.New(Nothing)
    End Sub

    ''' <summary>
    ''' An options window: a tree of its sections' pages beside the page chosen. Closing it with
    ''' changes not kept asks first; only one options window is open at a time.
    ''' </summary>
    Public Sub New(global_settings As GlobalSettings)
        MyBase.New(global_settings)
        InitializeComponent()
        _subSections = New List(Of AbstractTreeBasedOptionsSection)
        AddHandler FormClosing, AddressOf OnFormClosing
        AddHandler Load, AddressOf OnFormLoad
        AddHandler HelpButtonClicked, AddressOf OnOptionsForm_HelpRequested
    End Sub

    ''' <summary>
    ''' Run this only after _subSections is filled. Each section adds its tabs, its panels and one
    ''' root node, in list order, so the tree follows the order of the sections.
    ''' </summary>
    Protected Sub AddControls()
        For Each section As AbstractTreeBasedOptionsSection In _subSections
            SuperTabControl1.Tabs.AddRange(section.GetAllSuperTabs.ToArray)
            SuperTabControl1.Controls.AddRange(section.GetAllSuperTabPanels.ToArray)
            AdvTree1.Nodes.Add(section.GetRootNode)
        Next
    End Sub

    Private Sub OnSuperTabControl1TabOpened(ByVal sender As Object, ByVal e As SuperTabOpenedEventArgs)
        If e IsNot Nothing AndAlso e.SupertabItem IsNot Nothing Then
            SuperTabControl1.SelectedTab = e.SupertabItem
        End If
    End Sub

    ''' <summary>
    ''' The base runs first. Then each section is disposed and, for any result other than OK,
    ''' reverted.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As EventArgs)
        MyBase.OnClosed(e)
        If _subSections Is Nothing Then Return
        For Each section As AbstractTreeBasedOptionsSection In _subSections
            section.Dispose()
            ' The Cancel button and the window's close box do not set OK, so both of them revert.
            If DialogResult <> System.Windows.Forms.DialogResult.OK Then
                section.Revert()
            End If
        Next
    End Sub


#Region "Events"

    Private Sub RemoveEvents()
        RemoveHandler AdvTree1.SelectedIndexChanged, AddressOf OnSelectedNodeChanged
    End Sub

    Public Sub OnSelectedNodeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AdvTree1.SelectedIndexChanged
        ' The help button is cleared first, so a node without a tab, or with a help id of 0,
        ' leaves it hidden.
        HelpButton = False
        ' A node's Tag holds its SuperTabItem. Each panel's Tag holds the section that owns it.
        Dim s = If(AdvTree1.SelectedNode Is Nothing, Nothing, TryCast(AdvTree1.SelectedNode.Tag, SuperTabItem))
        If s IsNot Nothing Then
            SuperTabControl1.SelectedTab = s
            If SuperTabControl1.SelectedPanel IsNot Nothing AndAlso SuperTabControl1.SelectedPanel.Tag IsNot Nothing Then
                Dim section As AbstractTreeBasedOptionsSection = TryCast(SuperTabControl1.SelectedPanel.Tag, AbstractTreeBasedOptionsSection)
                If section IsNot Nothing AndAlso CInt(section.GetHelpId) > 0 Then
                    HelpButton = True
                End If
            End If
        End If
    End Sub


    Private Sub btn_ok_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_ok.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btn_cancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_cancel.Click
        Me.Close()
    End Sub

#End Region

#Region "Show"
    ''' <summary>
    ''' This is Shared, so one count covers every derived options form. It goes up in Show and down
    ''' in OnFormClosing when a close goes ahead.
    ''' </summary>
    Protected Shared _Number_Instances As Integer = 0

    ''' <summary>
    ''' If the count is already above 0, the call returns and nothing is shown. Both overloads
    ''' follow the same rule.
    ''' </summary>
    Public Overrides Sub Show(ByVal owner As IParentForm)
        If _Number_Instances <= 0 Then
            _Number_Instances += 1
            MyBase.Show(owner)
        End If
    End Sub

    Public Overrides Sub Show(ByVal owner As UserControl)
        If _Number_Instances <= 0 Then
            _Number_Instances += 1
            MyBase.Show(owner)
        End If
    End Sub



    Private Sub OnFormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closing is cancelled only for a non-OK close with a dirty section where the user does
        ' not pick Discard. The count drops only when the close goes ahead, so a cancelled close
        ' keeps the form counted as open.
        If DialogResult <> System.Windows.Forms.DialogResult.OK AndAlso _subSections.Any(Function(section) section.IsDirty) AndAlso CustomMessageBox.ShowDiscardChangesDialog(Me, Me.Text).Result <> ButtonPressed.Discard Then
            e.Cancel = True
        ElseIf _Number_Instances > 0 Then
            _Number_Instances -= 1
        End If

    End Sub

    ''' <summary>
    ''' Override this function of you want to disable runtime tab order. You may want to keep the default tab order set in the form designer.
    ''' </summary>
    Protected Overridable Function EnableRunTimeTabOrder() As Boolean
        Return True
    End Function

    Private Sub OnFormLoad(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Derived forms that return False keep the tab order set in the designer.
        If Me.EnableRunTimeTabOrder Then
            Dim form As Form = Me
            form.SetTabOrder()
        End If
    End Sub


    ''' <summary>
    ''' This looks up the section of the visible panel, as OnSelectedNodeChanged does. A help id of
    ''' 0 or less opens nothing.
    ''' </summary>
    Private Sub OnOptionsForm_HelpRequested(ByVal sender As Object, ByVal e As CancelEventArgs)
        If SuperTabControl1.SelectedPanel IsNot Nothing Then
            If SuperTabControl1.SelectedPanel.Tag IsNot Nothing Then
                Dim section As AbstractTreeBasedOptionsSection = TryCast(SuperTabControl1.SelectedPanel.Tag, AbstractTreeBasedOptionsSection)
                If section IsNot Nothing Then
                    Dim tId As TopicIds.HelpTopicIds = section.GetHelpId
                    If CInt(tId) > 0 Then
                        AegisHelp.ShowHelpTopicByID(tId)
                    End If
                End If
            End If
        End If
    End Sub

#End Region

End Class
