/*
 * Checks that a Hole serializes with Json.NET to the service's camelCase keys and reads back from
 * the same text with its values and reams intact.
 */
using System.Collections.Generic;
using System.Linq;
using Lansaren.Data.Entities;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using Xunit;

namespace LansarenDataTests
{
    public class EntityJsonTests
    {
        [Fact]
        public void HoleWrittenAndReadBackAsServiceJson()
        {
            var hole = new Hole
            {
                Name = "H1",
                RingId = 5,
                TargetDip = 45.5,
                DrillStatus = DrillStatus.Status2,
                Reams = new List<Ream> { new Ream { Diameter = 89, IsDrilled = true } }
            };

            var json = JsonConvert.SerializeObject(hole);
            var written = JObject.Parse(json);

            // The service's keys; an unsaved id and unmeasured values are left out.
            Assert.Equal("H1", (string)written["name"]);
            Assert.Equal(5, (int)written["ringId"]);
            // DrillStatus is written as its number, here 1 for Status2.
            Assert.Equal(1, (int)written["drillStatus"]);
            Assert.Null(written["id"]);
            Assert.Null(written["actualDip"]);
            Assert.Null(written["ring"]);

            // Reading back restores the nested ream list, and ActualDip, which was never set and
            // so not written, stays null.
            var read = JsonConvert.DeserializeObject<Hole>(json);
            Assert.Equal("H1", read.Name);
            Assert.Equal(5, read.RingId);
            Assert.Equal(45.5, read.TargetDip);
            Assert.Equal(DrillStatus.Status2, read.DrillStatus);
            Assert.Null(read.ActualDip);
            Assert.Equal(89, read.Reams.Single().Diameter);
            Assert.True(read.Reams.Single().IsDrilled);
        }
    }
}
