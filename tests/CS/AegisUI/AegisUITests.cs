/*
 * Tests two UI pieces: a point asset written to JSON through its data package and read back equal,
 * and a read-only option selector whose buttons raise a request event telling whether read-only
 * mode becomes the default.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using calmeZo.Aegis.UI.Assets;
using calmeZo.Aegis.UI.Controls.Licensing.ReadOnly;
using calmeZo.Aegis.UI.Controls.Licensing.ReadOnly.Events;
using UUBase.Common.ObjectStyles;
using UUBase.Common.Serialization;
using Xunit;
using Localizable = calmeZo.GlobalResources.Localizable;

namespace AegisUITests
{
    public class AegisUITests
    {
        [Fact]
        public void PointAssetSavedAndReadBackThroughItsDataPackage()
        {
            // Written and read as the project file does: the package as JSON, then the asset from it.
            var style = new PointStyle { Scale = 2.5, Color = Color.Blue };
            // Fields get values other than their defaults, including tags, a Guid and a Local-kind
            // date, so a field lost in the round trip would leave the copy unequal.
            var asset = new PointAsset("P1", 100.25, -20.5, 3.125, "Survey", Color.Red, false,
                new List<string> { "tag a", "tag b" }, Guid.NewGuid(), @"C:\pts\stope4.dm",
                new DateTime(2020, 1, 31, 14, 5, 9, DateTimeKind.Local), style);

            string json = JSONHelper.Serialize(PointAssetDataPackage.GetDataPackage(asset), JSONHelper.DefaultJSONSerializationSettings());
            PointAsset back = PointAssetDataPackage.LoadFromDataPackage(JSONHelper.Deserialize<PointAssetDataPackage>(json, JSONHelper.DefaultJSONSerializationSettings()));

            // ImportDate is asserted apart from the whole asset so a date lost in the round trip
            // is reported on its own.
            Assert.Equal(asset.ImportDate, back.ImportDate);
            Assert.Equal(asset, back);
            // The tags must come back as a new list, so changing one asset's tags leaves the
            // other's alone.
            Assert.NotSame(asset.DescriptiveTags, back.DescriptiveTags);

            // A point read from a file gets a style that can be edited and survives a clone.
            var imported = new PointAsset("7", 1, 2, 3, @"C:\pts\stope4.dm", "stope4");
            // The six-argument constructor is expected to set GroupName from its last argument.
            Assert.Equal("stope4", imported.GroupName);
            Assert.Equal(imported.ReportDisplayStyle, imported.AClone(true).ReportDisplayStyle);
        }

        [Fact]
        public void ReadOnlyOptionSelectorRaisesItsRequest()
        {
            using (var selector = new ReadOnlyOptionSelector())
            {
                var requests = new List<bool>();
                selector.OnReadOnlyModeRequested += (sender, e) => requests.Add(e.ReadOnlyModeByDefault);

                // Buttons are found by their localized text, so these resource strings must match
                // what the selector shows.
                Press(selector, Localizable.Controls.Licensing.ReadOnly.ReadOnlyOptionSelector.str_EnterReadOnlyModeThisTimeOnly);
                Press(selector, Localizable.Controls.Licensing.ReadOnly.ReadOnlyOptionSelector.str_EnterReadOnlyModeAutomaticallyOnStartup);

                // Only "automatically on startup" makes read-only mode the default.
                Assert.Equal(new[] { false, true }, requests);
            }
        }

        /// <summary>
        /// Searches only the direct children of parent and clicks the first Button whose Text
        /// matches exactly; a nested button is not found, and a missing one throws so the test
        /// fails instead of passing with no event raised.
        /// </summary>
        private static void Press(Control parent, string text)
        {
            foreach (Control c in parent.Controls)
                if (c is Button b && b.Text == text) { b.PerformClick(); return; }
            throw new InvalidOperationException("no button " + text);
        }
    }
}
