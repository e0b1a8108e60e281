Imports System.Windows.Forms
Imports System.Drawing
Imports DevComponents.DotNetBar
Imports UUBase.Common.Math.Geometry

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

        ''' <summary>
        ''' The debug tool that shows the shortest distance between two of the project's lines: a line whose end
        ''' comes near the middle of the other, one that crosses it, and one that passes 1 m above it.
        ''' </summary>
        <Theory>
        <InlineData(5, 2, 0, 5, 3, 0, 2)>
        <InlineData(5, -3, 0, 5, 3, 0, 0)>
        <InlineData(5, -3, 1, 5, 3, 1, 1)>
        Public Sub TheDistanceToolMeasuresBetweenTheLinesNotOnlyFromTheFirstLinesVertices(x1 As Double, y1 As Double, z1 As Double, x2 As Double, y2 As Double, z2 As Double, expected As Double)
            Dim settings As New Global.Aegis.GlobalSettings() With {.ActiveProject = New Global.Aegis.Project()}
            Dim first As New Global.Aegis.AegisPath({New Point3(0, 0, 0), New Point3(10, 0, 0)}, Color.Red, "Drift", "")
            Dim second As New Global.Aegis.AegisPath({New Point3(x1, y1, z1), New Point3(x2, y2, z2)}, Color.Blue, "Raise", "")
            settings.ActiveProject.CADPaths.Add(first)
            settings.ActiveProject.CADPaths.Add(second)
            Using form As New Global.Aegis.DistanceBetween2PolylinesForm(settings)
                DirectCast(form.Controls.Find("ComboBoxEx1", True)(0), ComboBox).SelectedItem = first
                DirectCast(form.Controls.Find("ComboBoxEx2", True)(0), ComboBox).SelectedItem = second
                Assert.Equal(String.Format(Global.Aegis.My.Resources.UI_Strings.str_Shortest_distance, expected), form.Controls.Find("LabelX1", True)(0).Text)
            End Using
        End Sub

    End Class

End Namespace
