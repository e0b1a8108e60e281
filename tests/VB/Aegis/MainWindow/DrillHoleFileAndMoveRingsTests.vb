Imports DevComponents.DotNetBar

Namespace Aegis.MainWindow

    ''' <summary>
    ''' A ring set read from a drill-hole file through the new ring set menu, and a move of rings undone on Cancel, from the
    ''' main window's commands, their windows answered as a user answers them.
    ''' </summary>
    Public Class DrillHoleFileAndMoveRingsTests

        <Fact>
        Public Sub RingSetFromADrillHoleFileHoldsTheFilesRingsAndHoles()
            Dim settings As New Global.Aegis.GlobalSettings()
            Dim main As New Global.Aegis.Main(settings)
            Dim file = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".csv")
            ' Two rings 3 m apart, of three and two holes; every row holds its ring's origin, and each hole's collar and toe
            ' are a row each, as the program's ring listing writes them.
            Dim rows As New List(Of String) From {"RING,AZIMUTH,DIP,HOLE,PTN,XORIG,YORIG,ZORIG,XP,YP,ZP"}
            For Each ring In {(Name:="R1", Y:=0, Holes:=3), (Name:="R2", Y:=3, Holes:=2)}
                For h = 1 To ring.Holes
                    rows.Add($"{ring.Name},90,90,1,H{h},0,{ring.Y},0,0,{ring.Y},1")
                    rows.Add($"{ring.Name},90,90,2,H{h},0,{ring.Y},0,{(h - 2) * 5},{ring.Y},10")
                Next
            Next
            IO.File.WriteAllLines(file, rows)
            Try
                MainWindowJobsTests.ShowAsStarted(main, settings)
                Dim scenario = settings.ActiveProject.ActiveScenario
                ' The file is typed into the dialog's file box and OK (its default button) pressed.
                ModalDialogs.Answer(Function(f) RibbonWindow.Inner(Of calmeZo.UI.Controls.UserControls.FileSelectorWithUnits)(f) IsNot Nothing,
                                    Sub(f)
                                        RibbonWindow.Inner(Of DevExpress.XtraEditors.ButtonEdit)(f).Text = file
                                        DirectCast(f.AcceptButton, Button).PerformClick()
                                    End Sub)
                RibbonWindow.ItemOf(Of ButtonItem)(main, "CreateRingsetByFileFormatMenuItem").RaiseClick()
                Dim ringSet = scenario.RingSets.Single()
                Assert.Equal(IO.Path.GetFileNameWithoutExtension(file), ringSet.ID)
                Assert.Equal({"R1", "R2"}, ringSet.RingEntities.Select(Function(r) r.Id))
                Assert.Equal({3, 2}, ringSet.RingEntities.Select(Function(r) r.Ring.Holes.Count))
                Assert.All(ringSet.RingEntities.SelectMany(Function(r) r.Ring.Holes), Sub(h) Assert.True(h.Polyline.LastPoint.z > h.Polyline.FirstPoint.z))
            Finally
                RibbonWindow.Close(main)
                IO.File.Delete(file)
            End Try
        End Sub

        <Fact>
        Public Sub MoveDiscardedOnCancelPutsTheRingsBackAndClosesTheWindow()
            Using window As New RibbonWindow()
                Dim before = window.RingSet.RingEntities.Select(Function(r) r.ReferenceLineParameter).ToList()
                Dim form = window.Click(Of Global.Aegis.MoveRings)("moveRingsMenuItem")
                RingSetCreationTests.TypeInto(form.Controls.Find("DistanceInputTextBox", True).Single(), "2")
                DirectCast(form.Controls.Find("ApplyButton", True).Single(), ButtonX).PerformClick()
                Assert.All(window.RingSet.RingEntities, Sub(r) Assert.NotEqual(before(window.RingSet.RingEntities.IndexOf(r)), r.ReferenceLineParameter))
                ' Cancel asks whether to discard the move: Discard.
                ModalDialogs.Answer(Function(f) TypeOf f Is calmeZo.UI.Controls.Forms.DialogBoxForm, Sub(f) DirectCast(f.Controls.Find("customButton0", True).Single(), Button).PerformClick())
                DirectCast(form.Controls.Find("CancelMoveButton", True).Single(), ButtonX).PerformClick()
                Assert.True(form.IsDisposed)
                Assert.Equal(before, window.RingSet.RingEntities.Select(Function(r) r.ReferenceLineParameter))
            End Using
        End Sub

        <Fact>
        Public Sub OkAfterAnAppliedMoveMovesByTheDistanceTypedSince()
            Using window As New RibbonWindow()
                Dim before = window.RingSet.RingEntities.Select(Function(r) r.ReferenceLineParameter).ToList()
                Dim form = window.Click(Of Global.Aegis.MoveRings)("moveRingsMenuItem")
                Dim distance = form.Controls.Find("DistanceInputTextBox", True).Single()
                RingSetCreationTests.TypeInto(distance, "2")
                DirectCast(form.Controls.Find("ApplyButton", True).Single(), ButtonX).PerformClick()
                Dim applied = window.RingSet.RingEntities.Select(Function(r, i) r.ReferenceLineParameter - before(i)).ToList()
                ' A new distance, then OK without Apply: the rings end 5 units from where they were, not 2.
                RingSetCreationTests.TypeInto(distance, "5")
                DirectCast(form.Controls.Find("OkButton", True).Single(), ButtonX).PerformClick()
                Assert.True(form.IsDisposed)
                For i = 0 To before.Count - 1
                    Assert.Equal(before(i) + applied(i) * 5 / 2, window.RingSet.RingEntities(i).ReferenceLineParameter, 9)
                Next
            End Using
        End Sub

    End Class

End Namespace
