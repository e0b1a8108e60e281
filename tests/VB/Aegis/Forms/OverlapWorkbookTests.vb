Imports TypeInto = Tests.Aegis.MainWindow.RingSetCreationTests

Namespace Aegis.Forms

    ''' <summary>The break workbook's overlap calculator (btn_overlap): its boxes show what it works out from the values typed.</summary>
    Public Class OverlapWorkbookTests

        ''' <summary>
        ''' A 1.5 m break radius typed gives a 3 m spacing, a 20 % spacing overlap then 2.4 m; with the burden overlap worked
        ''' out (its Calculate ticked), a 2 m burden gives 33.333 %. The controller keeps the overlaps as fractions.
        ''' </summary>
        <Fact>
        Public Sub OverlapBoxesShowTheValuesWorkedOut()
            Using window As New MainWindow.RibbonWindow()
                Dim table = RadialBreakWorkbookTests.OpenedCalculator(Of Global.Aegis.OverlapCalculatorView)(window, "btn_overlap").Controls.OfType(Of TableLayoutPanel)().Single()
                ' Break radius, spacing, burden, spacing overlap and burden overlap.
                Dim boxes = table.Controls.OfType(Of TextBox)().ToArray()
                TypeInto.TypeInto(boxes(0), "1.5")
                Assert.Equal("3", boxes(1).Text)
                TypeInto.TypeInto(boxes(3), "20")
                Assert.Equal("2.4", boxes(1).Text)
                table.Controls.OfType(Of CheckBox)().ElementAt(1).Checked = True
                TypeInto.TypeInto(boxes(2), "2")
                Assert.Equal("33.333", boxes(4).Text)
            End Using
        End Sub

    End Class

End Namespace
