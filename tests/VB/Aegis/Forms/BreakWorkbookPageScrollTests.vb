Imports System.Windows.Forms

Namespace Aegis.Forms

    ''' <summary>
    ''' The break workbook's pages (DesignerBreakCalculatorDock) at the window's own size: a calculator laid out larger than
    ''' its page scrolls to its whole layout.
    ''' </summary>
    Public Class BreakWorkbookPageScrollTests

        ''' <summary>
        ''' The unit charge calculator from the start screen (btn_unit_charge): its rock's static tensile strength, below the
        ''' page's edge, comes into view as the page is scrolled down to it.
        ''' </summary>
        <Fact>
        Public Sub CalculatorPageScrollsItsLowerInputsIntoView()
            Using window As New MainWindow.RibbonWindow()
                Dim workbook = window.Click(Of Global.Aegis.DesignerBreakCalculatorDock)("btn_break_workbook")
                DirectCast(workbook.StartScreen.Controls.Find("btn_unit_charge", True).Single(), Button).PerformClick()
                Application.DoEvents()
                Dim page = workbook.Pages(workbook.Pages.Count - 1)
                Dim box = page.Controls.Find("dui_static_tensile_strength", True).Single()
                Dim shown = Function() page.ClientRectangle.Contains(page.RectangleToClient(box.RectangleToScreen(box.ClientRectangle)))
                Assert.False(shown())
                ' Scrolled down (as the page's scroll bar does) to the box.
                page.AutoScrollPosition = New Point(0, page.PointToClient(box.PointToScreen(Point.Empty)).Y)
                Assert.True(shown())
            End Using
        End Sub

    End Class

End Namespace
