using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using UUBase.Serialization;
using UUBase.Common.ObjectStyles;
using System.Runtime.CompilerServices;

namespace calmeZo.Aegis.UI.Assets
{
    /// <summary>
    /// This object holds simplified versions of assets, one that doesn't have/need methods, complex object references, or ties to the previous array structure;
    /// generally, one that is more threadsafe as it lacks any connections to the main Aegis internals. To make a data package, declare a strict mirror of the Original
    /// Asset class, but with only the pure underlying data that is being used. Then create a To/From DataPackage method in the Original class.
    /// </summary>
    public partial class PointAssetDataPackage
    {
        public Guid Id;
        public double PointX;
        public double PointY;
        public double PointZ;
        public List<string> DescriptiveTags;
        public string Name;
        public string GroupName;
        public Color Color;
        public bool Visible;
        public string SourceFile;
        /// <summary>
        /// Held as text in "yyyy-MM-dd HH:mm:ss" form, parsed with the invariant culture, for
        /// example "2020-01-31 14:05:09".
        /// </summary>
        public string ImportDate;
        public PointStyleDP ReportStyle;

        [MethodImpl(MethodImplOptions.NoInlining)]
        public PointAssetDataPackage() { }

        /// <summary>
        /// Copies the asset's stored values. The import date is written as universal time, which
        /// LoadFromDataPackage turns back into local time.
        /// </summary>
        public PointAssetDataPackage(PointAsset asset)
        {
            Id = asset.Id;
            PointX = asset.PointX;
            PointY = asset.PointY;
            PointZ = asset.PointZ;
            DescriptiveTags = new List<string>(asset.DescriptiveTags);
            Name = asset.Name;
            GroupName = asset.GroupName;
            Color = asset.Color;
            Visible = asset.Visible;
            SourceFile = asset.SourceFile;
            ImportDate = asset.ImportDate.ToUniversalTime().ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture);
            ReportStyle = PointStyleDP.GetDataPackage(asset.ReportDisplayStyle);
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static PointAssetDataPackage GetDataPackage(PointAsset asset)
        {
            return new PointAssetDataPackage(asset);
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static PointAsset LoadFromDataPackage(PointAssetDataPackage dataPackage)
        {
            // A null package gives a null asset instead of throwing.
            if (dataPackage is null) return null;

            DateTime timeImported;
            try
            {
                // The parsed value is treated as UTC or unspecified and turned into local time, so
                // the result depends on the machine's time zone.
                timeImported =
                DateTime.ParseExact(
                dataPackage.ImportDate,
                    "yyyy-MM-dd HH:mm:ss",
                    CultureInfo.InvariantCulture
                ).ToLocalTime();
            }
            catch (Exception)
            {
                // When the text is missing or badly formed, the current time is used, so the load
                // itself never fails because of the date.
                timeImported = DateTime.Now;
            }

            return new PointAsset(
                dataPackage.Name,
                dataPackage.PointX,
                dataPackage.PointY,
                dataPackage.PointZ,
                dataPackage.GroupName,
                dataPackage.Color,
                dataPackage.Visible,
                new List<string>(dataPackage.DescriptiveTags), // Making a new list here helps ensure no references are carried over to the original
                dataPackage.Id,
                dataPackage.SourceFile,
                timeImported,
                PointStyleDP.LoadFromDataPackage(dataPackage.ReportStyle)
            );
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static string[] GetAcceptableTypeNames()
        {
            // The only type name this package accepts.
            return new string[] { "Point Asset" };
        }
    }
}
