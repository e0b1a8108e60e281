/*
 * Defines the JSON shapes of rigs, rings, ring-to-rig assignments and sensor calibrations, with
 * Newtonsoft.Json attributes mapping each property to a camelCase name. Rig and Ring link through
 * RingAssignment records that carry both ids. Ring adds ShouldSerialize methods so the serializer
 * leaves out its unset values. SensorCalibrationData points back to its rig both by id and by
 * object.
 */
using System;
using System.Collections.Generic;
using Newtonsoft.Json;

namespace Lansaren.Data.Entities
{
  /// <summary>
  /// Rig has no ShouldSerialize methods, so every property is written, including zero ids and null
  /// collections, as the serializer settings allow.
  /// </summary>
  public class Rig
  {
    [JsonProperty(PropertyName = "name")]
    public string Name { get; set; }

    [JsonProperty(PropertyName = "rigType")]
    public int RigType { get; set; }

    [JsonProperty(PropertyName = "offsetType")]
    public int OffsetType { get; set; }

    [JsonProperty(PropertyName = "reamSizes")]
    public string ReamSizes { get; set; }

    [JsonProperty(PropertyName = "blendedDump")]
    public bool BlendedDump { get; set; }

    [JsonProperty(PropertyName = "assignedRings")]
    public ICollection<RingAssignment> AssignedRings { get; set; }

    [JsonProperty(PropertyName = "sensorCalibrations")]
    public ICollection<SensorCalibrationData> SensorCalibrations { get; set; }

    [JsonProperty(PropertyName = "deviceSyncLogs")]
    public ICollection<DeviceSyncLog> DeviceSyncLogs { get; set; }

    [JsonProperty(PropertyName = "siteId")]
    public int SiteId { get; set; }

    [JsonProperty(PropertyName = "id")]
    public int Id { get; set; }

    [JsonProperty(PropertyName = "created")]
    public DateTime Created { get; set; }

    [JsonProperty(PropertyName = "modified")]
    public DateTime Modified { get; set; }
  }

  /// <summary>
  /// Pairs one ring id with one rig id; it is used from both sides, as Rig.AssignedRings and
  /// Ring.AssignedToRigs.
  /// </summary>
  public class RingAssignment
  {
    [JsonProperty(PropertyName = "ringId")]
    public int RingId { get; set; }

    [JsonProperty(PropertyName = "rigId")]
    public int RigId { get; set; }
  }

  public class Ring
  {
    [JsonProperty(PropertyName = "id")]
    public int Id { get; set; }

    /// <summary>
    /// Json.NET calls a public bool ShouldSerialize plus property name method before writing that
    /// property. A new ring with Id 0 is written without "id", while Id 7 gives "id": 7.
    /// </summary>
    public bool ShouldSerializeId() => Id != 0;

    [JsonProperty(PropertyName = "name")]
    public string Name { get; set; }

    [JsonProperty(PropertyName = "facingAzimuth")]
    public float FacingAzimuth { get; set; }

    [JsonProperty(PropertyName = "imageUrl")]
    public string ImageUrl { get; set; }

    /// <summary>
    /// Leaves out imageUrl both when it is null and when it is an empty string.
    /// </summary>
    public bool ShouldSerializeImageUrl() => !string.IsNullOrEmpty(ImageUrl);

    [JsonProperty(PropertyName = "drillStatus")]
    public int DrillStatus { get; set; }

    public bool ShouldSerializeDrillStatus() => DrillStatus != 0;

    /// <summary>
    /// Holes has no matching ShouldSerialize method, so it is written even when null.
    /// </summary>
    [JsonProperty(PropertyName = "holes")]
    public ICollection<Hole> Holes { get; set; }

    [JsonProperty(PropertyName = "parkSnapshots")]
    public ICollection<ParkSnapshot> ParkSnapshots { get; set; }

    public bool ShouldSerializeParkSnapshots() => ParkSnapshots != null;

    [JsonProperty(PropertyName = "driveId")]
    public int DriveId { get; set; }

    public bool ShouldSerializeDriveId() => DriveId != 0;

    [JsonProperty(PropertyName = "assignedToRigs")]
    public ICollection<RingAssignment> AssignedToRigs { get; set; }

    public bool ShouldSerializeAssignedToRigs() => AssignedToRigs != null;

    /// <summary>
    /// Nullable, so a missing date is skipped by ShouldSerializeCreated instead of being written as
    /// DateTime.MinValue.
    /// </summary>
    [JsonProperty(PropertyName = "created")]
    public DateTime? Created { get; set; }

    public bool ShouldSerializeCreated() => Created != null;

    [JsonProperty(PropertyName = "modified")]
    public DateTime? Modified { get; set; }

    public bool ShouldSerializeModified() => Modified != null;
  }

  public class SensorCalibrationData
  {
    [JsonProperty(PropertyName = "id")]
    public int Id { get; set; }

    [JsonProperty(PropertyName = "azimuthOffset")]
    public int AzimuthOffset { get; set; }

    [JsonProperty(PropertyName = "inclinationOffset")]
    public int InclinationOffset { get; set; }

    [JsonProperty(PropertyName = "rollOffset")]
    public int RollOffset { get; set; }

    [JsonProperty(PropertyName = "dateRecorded")]
    public DateTime DateRecorded { get; set; }

    [JsonProperty(PropertyName = "rigId")]
    public int RigId { get; set; }

    /// <summary>
    /// If this refers to the rig whose SensorCalibrations holds this item, the graph loops, and
    /// Json.NET's ReferenceLoopHandling setting decides whether serialization throws, skips the
    /// loop or preserves references.
    /// </summary>
    [JsonProperty(PropertyName = "rig")]
    public Rig Rig { get; set; }
  }
}
