/*
 * Describes one ream record as a plain data holder: its diameter, optional as-drilled measurements
 * and dates, drilled flags, and links to its hole, rig and driller. Newtonsoft.Json maps each
 * property to a camelCase key, and the class has no logic.
 */
using System;

namespace Lansaren.Data.Entities
{
    public class Ream 
    {
        [Newtonsoft.Json.JsonProperty("id")]
        public int Id { get; set; }
        [Newtonsoft.Json.JsonProperty("diameter")]
        public double Diameter { get; set; }
        /// <summary>
        /// The actual values are nullable, so a JSON null or a missing key leaves them null rather
        /// than zero.
        /// </summary>
        [Newtonsoft.Json.JsonProperty("actualDip")]
        public double? ActualDip { get; set; }
        [Newtonsoft.Json.JsonProperty("actualDump")]
        public double? ActualDump { get; set; }
        [Newtonsoft.Json.JsonProperty("actualAzimuth")]
        public double? ActualAzimuth { get; set; }
        [Newtonsoft.Json.JsonProperty("actualLength")]
        public double? ActualLength { get; set; }
        [Newtonsoft.Json.JsonProperty("actualInclination")]
        public double? ActualInclination { get; set; }
        [Newtonsoft.Json.JsonProperty("actualBreakThrough")]
        public bool? ActualBreakThrough { get; set; }
        [Newtonsoft.Json.JsonProperty("dateCollared")]
        public DateTime? DateCollared { get; set; }
        [Newtonsoft.Json.JsonProperty("dateDrilled")]
        public DateTime? DateDrilled { get; set; }
        /// <summary>
        /// These flags are not nullable, so a missing key leaves them false.
        /// </summary>
        [Newtonsoft.Json.JsonProperty("hasSnapshot")]
        public bool HasSnapshot { get; set; }
        [Newtonsoft.Json.JsonProperty("isDrilled")]
        public bool IsDrilled { get; set; }
        [Newtonsoft.Json.JsonProperty("holeId")]
        public int HoleId { get; set; }
        [Newtonsoft.Json.JsonProperty("hole")]
        public Hole Hole { get; set; }
        [Newtonsoft.Json.JsonProperty("drilledByDrillerId")]
        public int? DrilledByDrillerId { get; set; }
        [Newtonsoft.Json.JsonProperty("drilledByRigId")]
        public int? DrilledByRigId { get; set; }
        /// <summary>
        /// Named Rig in C#, but it reads and writes the JSON key drilledByRig, pairing with
        /// DrilledByRigId above.
        /// </summary>
        [Newtonsoft.Json.JsonProperty("drilledByRig")]
        public Rig Rig { get; set; }
        /// <summary>
        /// Created and Modified are not nullable, so a missing key leaves DateTime.MinValue.
        /// </summary>
        [Newtonsoft.Json.JsonProperty("created")]
        public DateTime Created { get; set; }
        [Newtonsoft.Json.JsonProperty("modified")]
        public DateTime Modified { get; set; }
    }
}
