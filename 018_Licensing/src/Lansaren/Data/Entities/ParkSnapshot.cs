/*
 * Carries one snapshot of a rig's alignment angle at a timestamp, read and written by
 * Newtonsoft.Json under camelCase keys, with no logic of its own.
 */
using System;

namespace Lansaren.Data.Entities
{
    public class ParkSnapshot 
    {
        [Newtonsoft.Json.JsonProperty("id")]
        public int Id { get; set; }
        [Newtonsoft.Json.JsonProperty("alignmentAngle")]
        public int AlignmentAngle { get; set; }
        [Newtonsoft.Json.JsonProperty("timestamp")]
        public DateTime Timestamp { get; set; }
        [Newtonsoft.Json.JsonProperty("ringId")]
        public int RingId { get; set; }
        [Newtonsoft.Json.JsonProperty("rigId")]
        public int RigId { get; set; }
        /// <summary>
        /// Holds the related Rig object beside RigId; nothing here keeps the two in step.
        /// </summary>
        [Newtonsoft.Json.JsonProperty("rig")]
        public Rig Rig { get; set; }
        [Newtonsoft.Json.JsonProperty("drillerId")]
        public int DrillerId { get; set; }
    }
}
