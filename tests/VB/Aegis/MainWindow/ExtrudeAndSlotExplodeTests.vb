Imports DevComponents.DotNetBar

Namespace Aegis.MainWindow

    ''' <summary>A stope extruded along a drive's line.</summary>
    Public Class ExtrudeAndSlotExplodeTests

        Private Shared ReadOnly Flags As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic

        <Fact>
        Public Sub ExtrudingAlongAnImportedLineKeepsTheTypedSectionAsAStopeOnOk()
            Dim folder = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
            Dim file = IO.Path.Combine(IO.Directory.CreateDirectory(folder).FullName, "Drive 31.str")
            ' One Surpac string (number, Y, X, Z): 10 m north.
            IO.File.WriteAllLines(file, {"drive,01-Jan-20,,", "1,0,0,0,", "1,10,0,0,", "0,0,0,0,"})
            Using window As New RibbonWindow()
                ' As the project tree's polyline folder offers it (Main.18.vb): the file picked, then OK.
                Dim import As New Global.Aegis.ImportPolylineForm(window.Settings)
                window.Main.ShowChildForm(import)
                ModalDialogs.PickFile(file)
                GetType(Control).GetMethod("OnClick", Flags).Invoke(import.Controls.Find("fileNameStromaTextbox", True).Single(), {EventArgs.Empty})
                DirectCast(import.Controls.Find("okButton", True).Single(), Button).PerformClick()

                Dim form = window.Click(Of Global.Aegis.ExtrudeStopeAlongReferenceLine2)("ExtrudeAlongReferenceLineMenuItem")
                Dim lines = DirectCast(form.Controls.Find("ReferenceLineCombobox", True).Single(), ComboBox)
                ' Picked, the line is extruded at once at the window's starting section (0 x 0).
                lines.SelectedIndex = lines.Items.Cast(Of ButtonItem)().ToList().FindIndex(Function(i) i.Text = "Drive 31")
                GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", Flags).Invoke(lines, {EventArgs.Empty})
                RingSetCreationTests.TypeInto(form.Controls.Find("StopeWidthTextbox", True).Single(), "4")
                RingSetCreationTests.TypeInto(form.Controls.Find("StopeHeightTextbox", True).Single(), "5")
                ' OK asks for the mesh's name.
                ModalDialogs.Answer(Function(f) f.Modal, Sub(f)
                                                            RibbonWindow.Inner(Of TextBox)(f).Text = "Stope 31"
                                                            f.AcceptButton.PerformClick()
                                                        End Sub)
                DirectCast(form.Controls.Find("OkButton", True).Single(), Button).PerformClick()

                Assert.Empty(Application.OpenForms.OfType(Of Global.Aegis.ExtrudeStopeAlongReferenceLine2)())
                Dim stope = window.Settings.ActiveProject.CADMeshes.OfType(Of Global.Aegis.AegisMesh)().Single(Function(m) m.Type = Global.Aegis.AegisMesh.MeshType.StopeOutline)
                Assert.Equal("Stope 31", stope.Id)
                Assert.Equal(4 * 5 * 10, stope.volume, 3)
                Dim box = stope.BoundingBox
                Assert.Equal({4.0, 10.0, 5.0}, {box.Item2.X - box.Item1.X, box.Item2.Y - box.Item1.Y, box.Item2.Z - box.Item1.Z}.Select(Function(d) Math.Round(d, 3)))
            End Using
            IO.Directory.Delete(folder, True)
        End Sub

    End Class

End Namespace
