Namespace Aegis.MainWindow

    Partial Public Class RingSetCreationTests

        ''' <summary>
        ''' Rings 1-3 of a set of five deleted in the ribbon's Delete Rings window, three rings appended: they take names
        ''' the set doesn't hold yet (they were named on from the count of rings, 3, 4, 5).
        ''' </summary>
        <Fact>
        Public Sub AppendedRingsTakeNamesTheSetDoesNotHoldAfterItsFirstRingsAreDeleted()
            Dim ringSet = LimitedRingSet("5")

            Item("DeleteMultipleRingsMenuItem").RaiseClick()
            Dim delete = Application.OpenForms.OfType(Of Global.Aegis.DeleteMultipleRings)().Single()
            Dim rows = RibbonWindow.Inner(Of ListView)(delete).Items
            For i = 0 To 4
                rows(i).Checked = i < 3
            Next
            Using ModalDialogs.Answer(Function(f) f.GetType().Name = "MessageBoxForm",
                                      Sub(message) message.Controls.OfType(Of Button)().Single(Function(b) b.Text.Contains("Yes")).PerformClick())
                Find(Of Button)(delete, "OkButton").PerformClick()
            End Using
            Assert.Equal({"4", "5"}, ringSet.RingEntities.Select(Function(r) r.Id))

            Dim window = Generate("appendRingsMenuItem", Sub(w) Return, Sub(w) TypeInto(Find(Of Control)(Tab(w, 1), "ringLimitDoubleUnitInput"), "3"))
            Find(Of Button)(window, "okButton").PerformClick()
            Assert.Equal(5, ringSet.RingEntities.Count)
            Assert.Equal(5, ringSet.RingEntities.Select(Function(r) r.Id).Distinct().Count())
        End Sub

    End Class

End Namespace
