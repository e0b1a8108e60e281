Imports System.Windows.Forms
Imports DevComponents.DotNetBar

Namespace Aegis.Debugging

    ''' <summary>
    ''' The developer debug window (Ctrl+Shift+D on the main window, Main.KeysAndViewButtons.vb): it opens with its tool groups in its
    ''' panel, and a licensing tool run without a licence object says so (no licence is made).
    ''' </summary>
    Public Class DebugWindowTests

        <Fact>
        Public Sub TheDebugWindowOpensWithItsToolGroupsAndItsLicenceToolGrantsNothing()
            Using form As New Global.Aegis.NewDebugForm(New Global.Aegis.GlobalSettings(), Nothing, Nothing, Nothing)
                Dim panel = DirectCast(form.Controls.Find("item_panel_debug", True)(0), ItemPanel)
                Dim headers As New List(Of String)
                Dim details As ButtonItem = Nothing
                For Each item As BaseItem In panel.Items
                    If TypeOf item Is LabelItem Then headers.Add(item.Text)
                    If TypeOf item Is ButtonItem AndAlso item.Text = "Show license details" Then details = DirectCast(item, ButtonItem)
                Next
                Assert.Equal(New String() {"Drawings", "Licensing"}, headers.ToArray())

                details.RaiseClick()
                Dim preview = form.Controls.Find("panel_preview", True)(0)
                Dim output = preview.Controls.OfType(Of Global.Aegis.BasicDebugOutputControl)().Single()
                Assert.Contains("No license object: LicenseDetails", output.Controls.OfType(Of RichTextBox)().Single().Text)
            End Using
        End Sub

        <Fact>
        Public Sub PullKeepsTheDebugWindowAndPullAndCloseClosesIt()
            Dim form As New Global.Aegis.NewDebugForm(New Global.Aegis.GlobalSettings(), Nothing, Nothing, Nothing)
            form.Show()
            Dim bar = DirectCast(form.Controls.Find("Bar1", True)(0), Bar)
            Dim pull = DirectCast(bar.Items("btn_pull_form_no_close"), ButtonItem)
            pull.RaiseClick()
            Assert.False(form.IsDisposed)
            DirectCast(pull.SubItems("btn_pull_n_close"), ButtonItem).RaiseClick()
            Assert.True(form.IsDisposed)
        End Sub

    End Class

End Namespace
