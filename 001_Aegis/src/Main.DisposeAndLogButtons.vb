' Part of the Main ribbon form that releases the form's components when it is disposed and fills
' the help tab's log buttons and tooltip with localised texts.
Option Strict On
Imports DevComponents.DotNetBar
Imports calmeZo.GlobalResources

Partial Public Class Main
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes the base form's Dispose run even if releasing the components throws.
        Try
            ' Components are released only on an explicit dispose with components present, not
            ' when called with disposing False.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private Sub LocalizeLogButtons()
        Dim bOK As Boolean = LicenseDllLocalizationOK()
        ' The check returns False, so the email-logs label is set.
        If Not UsesCustomerHelp() Then
            EmailLogsButton.Text = Localizable.Forms.Main.HelpTab.str_Email_Logs
        End If
        EmailLogsMostRecentButton.Text = Localizable.Forms.Main.HelpTab.str_Email_Logs_Most_Recent
        EmailLogsAllButton.Text = Localizable.Forms.Main.HelpTab.str_Email_Logs_All
        OpenLogsDirectoryButton.Text = Localizable.Forms.Main.HelpTab.str_Open_Logs_Directory
        ' The tooltip's header repeats the button's label, its footer is empty and its body is the
        ' tooltip text.
        SuperTooltip1.SetSuperTooltip(Me.EmailLogsButton, New SuperTooltipInfo(Localizable.Forms.Main.HelpTab.str_Email_Logs, String.Empty, Localizable.Forms.Main.HelpTab.str_Email_Logs_Tooltip_Text, Nothing, Nothing, eTooltipColor.Default))
    End Sub

    ''' <summary>Whether the localised texts of the shared resources (the help tab's log commands) are there.</summary>
    Private Function LicenseDllLocalizationOK() As Boolean
        ' Only the email-logs string is tested; the other texts are not checked.
        Return Localizable.Forms.Main.HelpTab.str_Email_Logs IsNot Nothing
    End Function

    ''' <summary>Whether a customer's own help replaces the program's: none is built into this program.</summary>
    Private Function UsesCustomerHelp() As Boolean
        Return False
    End Function
End Class
