/*
 * Holds one hole's planned targets, measured actuals, coordinates, dates and links to related
 * records as a Newtonsoft.Json entity. Json.NET treats a public bool method named ShouldSerialize
 * plus a property name as a switch: when it returns false, that property is left out of the
 * output. As a result, most optional values are omitted rather than written as null or zero. The
 * Target values, DrillStatus, Name, LeftOrRight and PivotLeftOrRight have no such method, so they
 * are written whenever the serializer's own settings allow. These methods play no part in
 * deserialization, where a missing key simply leaves the property's default.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using Licensing;
using Newtonsoft.Json;

namespace Lansaren.Data.Entities 
{ 
    /// <summary>
    /// The attribute only names a provider type for System.ComponentModel licensing; it has no
    /// effect until LicenseManager validation is requested for this type.
    /// </summary>
    [LicenseProvider(typeof(ComponentLicenseProvider))]
    public class Hole 
    {
        [JsonProperty(PropertyName = "id")]
        public int Id { get; set; } = 0;

        /// <summary>
        /// An Id of 0, the initializer value, leaves "id" out of the JSON. Any other value,
        /// negative ones included, is written.
        /// </summary>
        public bool ShouldSerializeId()
        {
            return Id != 0;
        }

        [JsonProperty(PropertyName = "name")]
        public string Name { get; set; }

        [JsonProperty(PropertyName = "comment")]
        public string Comment { get; set; }

        /// <summary>
        /// Only null and "" are dropped, so a Comment of " " is still written.
        /// </summary>
        public bool ShouldSerializeComment()
        {
            return !string.IsNullOrEmpty(Comment);
        }

        [JsonProperty(PropertyName = "drillStatus")]
        public DrillStatus DrillStatus { get; set; }

        /// <summary>
        /// The planned Target values are non-nullable and have no ShouldSerialize method, so an
        /// unset target is written as 0 and cannot be told apart from a real 0.
        /// </summary>
        [JsonProperty(PropertyName = "targetDip")]
        public double TargetDip { get; set; }

        [JsonProperty(PropertyName = "targetDump")]
        public double TargetDump { get; set; }

        [JsonProperty(PropertyName = "targetAzimuth")]
        public double TargetAzimuth { get; set; }

        [JsonProperty(PropertyName = "targetLength")]
        public double TargetLength { get; set; }

        [JsonProperty(PropertyName = "targetInclination")]
        public double TargetInclination { get; set; }

        [JsonProperty(PropertyName = "targetBreakThrough")]
        public bool TargetBreakThrough { get; set; }

        [JsonProperty(PropertyName = "actualDip")]
        public double? ActualDip { get; set; }

        /// <summary>
        /// Nullable actuals are dropped only when null. An ActualDip of 0.0 has HasValue true and
        /// is written, unlike Id, where 0 is omitted.
        /// </summary>
        public bool ShouldSerializeActualDip()
        {
            return ActualDip.HasValue;
        }

        [JsonProperty(PropertyName = "actualDump")]
        public double? ActualDump { get; set; }

        public bool ShouldSerializeActualDump()
        {
            return ActualDump.HasValue;
        }

        [JsonProperty(PropertyName = "dateCollared")]
        public DateTime? DateCollared { get; set; }

        public bool ShouldSerializeDateCollared()
        {
            return DateCollared.HasValue;
        }

        [JsonProperty(PropertyName = "actualAzimuth")]
        public double? ActualAzimuth { get; set; }

        public bool ShouldSerializeActualAzimuth()
        {
            return ActualAzimuth.HasValue;
        }

        [JsonProperty(PropertyName = "actualLength")]
        public double? ActualLength { get; set; }

        public bool ShouldSerializeActualLength()
        {
            return ActualLength.HasValue;
        }

        [JsonProperty(PropertyName = "actualInclination")]
        public double? ActualInclination { get; set; }

        public bool ShouldSerializeActualInclination()
        {
            return ActualInclination.HasValue;
        }

        [JsonProperty(PropertyName = "actualBreakThrough")]
        public bool? ActualBreakThrough { get; set; }

        /// <summary>
        /// A false ActualBreakThrough is still written; only null is omitted.
        /// </summary>
        public bool ShouldSerializeActualBreakThrough()
        {
            return ActualBreakThrough.HasValue;
        }

        [JsonProperty(PropertyName = "startX")]
        public double? StartX { get; set; }

        /// <summary>
        /// Each coordinate is checked on its own, so a hole with only StartX set emits "startX"
        /// without "startY" or "startZ".
        /// </summary>
        public bool ShouldSerializeStartX()
        {
            return StartX.HasValue;
        }

        [JsonProperty(PropertyName = "startY")]
        public double? StartY { get; set; }

        public bool ShouldSerializeStartY()
        {
            return StartY.HasValue;
        }

        [JsonProperty(PropertyName = "startZ")]
        public double? StartZ { get; set; }

        public bool ShouldSerializeStartZ()
        {
            return StartZ.HasValue;
        }

        [JsonProperty(PropertyName = "endX")]
        public double? EndX { get; set; }

        public bool ShouldSerializeEndX()
        {
            return EndX.HasValue;
        }

        [JsonProperty(PropertyName = "endY")]
        public double? EndY { get; set; }

        public bool ShouldSerializeEndY()
        {
            return EndY.HasValue;
        }

        [JsonProperty(PropertyName = "endZ")]
        public double? EndZ { get; set; }

        public bool ShouldSerializeEndZ()
        {
            return EndZ.HasValue;
        }

        /// <summary>
        /// These side strings have no ShouldSerialize method and are written even when null.
        /// </summary>
        [JsonProperty(PropertyName = "leftOrRight")]
        public string LeftOrRight { get; set; }

        [JsonProperty(PropertyName = "pivotLeftOrRight")]
        public string PivotLeftOrRight { get; set; }

        [JsonProperty(PropertyName = "pivotHeight")]
        public double? PivotHeight { get; set; }

        public bool ShouldSerializePivotHeight()
        {
            return PivotHeight.HasValue;
        }

        [JsonProperty(PropertyName = "rods")]
        public double? Rods { get; set; }

        public bool ShouldSerializeRods()
        {
            return Rods.HasValue;
        }

        [JsonProperty(PropertyName = "diameter")]
        public double? Diameter { get; set; }

        public bool ShouldSerializeDiameter()
        {
            return Diameter.HasValue;
        }

        [JsonProperty(PropertyName = "dateDrilled")]
        public DateTime? DateDrilled { get; set; }

        public bool ShouldSerializeDateDrilled()
        {
            return DateDrilled.HasValue;
        }

        [JsonProperty(PropertyName = "verticalOffset")]
        public double? VerticalOffset { get; set; }

        public bool ShouldSerializeVerticalOffset()
        {
            return VerticalOffset.HasValue;
        }

        [JsonProperty(PropertyName = "preferAziIncl")]
        public bool? PreferAziIncl { get; set; }

        public bool ShouldSerializePreferAziIncl()
        {
            return PreferAziIncl.HasValue;
        }

        [JsonProperty(PropertyName = "reams")]
        public ICollection<Ream> Reams { get; set; }

        /// <summary>
        /// An empty Reams collection is still written as an empty array; only a null collection is
        /// omitted.
        /// </summary>
        public bool ShouldSerializeReams()
        {
            return Reams != null;
        }

        [JsonProperty(PropertyName = "ring")]
        public Ring Ring { get; set; }

        /// <summary>
        /// The nested Ring object and the RingId below are decided separately, so the output may
        /// carry both, either one or neither.
        /// </summary>
        public bool ShouldSerializeRing()
        {
            return this.Ring != null;
        }

        [JsonProperty(PropertyName = "ringId")]
        public int RingId { get; set; } = 0;

        /// <summary>
        /// Same rule as Id: a RingId of 0 is omitted, so a link to a ring with id 0 could not be
        /// expressed in JSON.
        /// </summary>
        public bool ShouldSerializeRingId()
        {
            return RingId != 0;
        }

        [JsonProperty(PropertyName = "recalculatedHoleId")]
        public int? RecalculatedHoleId { get; set; }

        /// <summary>
        /// Unlike RingId, these id links are nullable, so a value of 0 is written and only null is
        /// left out.
        /// </summary>
        public bool ShouldSerializeRecalculatedHoleId()
        {
            return RecalculatedHoleId.HasValue;
        }

        [JsonProperty(PropertyName = "originalHoleId")]
        public int? OriginalHoleId { get; set; }

        public bool ShouldSerializeOriginalHoleId()
        {
            return OriginalHoleId.HasValue;
        }

        [JsonProperty(PropertyName = "drilledByDrillerId")]
        public int? DrilledByDrillerId { get; set; }

        public bool ShouldSerializeDrilledByDrillerId()
        {
            return DrilledByDrillerId.HasValue;
        }

        [JsonProperty(PropertyName = "drilledByRigId")]
        public int? DrilledByRigId { get; set; }

        public bool ShouldSerializeDrilledByRigId()
        {
            return DrilledByRigId.HasValue;
        }

        [JsonProperty(PropertyName = "created")]
        public DateTime? Created { get; set; }

        /// <summary>
        /// Null timestamps are omitted; how a set DateTime is formatted is left to the serializer
        /// settings.
        /// </summary>
        public bool ShouldSerializeCreated()
        {
            return Created.HasValue;
        }

        [JsonProperty(PropertyName = "modified")]
        public DateTime? Modified { get; set; }

        public bool ShouldSerializeModified()
        {
            return Modified.HasValue;
        }
    }
}
