using calmeZo.Utilities.Colors;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using calmeZo.Utilities;
using UUBase.Common.ObjectStyles;
using UUBase.Extensions;
using calmeZo.Aegis.UI.Interfaces;

namespace calmeZo.Aegis.UI.Assets
{
    /// <summary>
    /// A class for storing asset information for a given structure (such as pipes or bores).
    /// </summary>
    public class PointAsset : INotifyPropertyChanged, IGroupable, IEquatable<PointAsset>
    {
        #region Class members relevant to Asset Management

        /// <summary>
        /// Readonly, so the identity stays fixed for the life of the instance and is carried across
        /// Clone.
        /// </summary>
        public readonly Guid Id;

        private List<string> descriptiveTags;
        private string name;
        private string groupName;
        private Color color;
        private bool visible;
        private readonly DateTime importDate;
        private readonly string sourceFile;
        private readonly PointStyle reportDisplayStyle;

        public List<string> DescriptiveTags { get => descriptiveTags; set => SetField(ref descriptiveTags, value); }

        /// <summary>
        /// Public fields, not properties, so changes to the coordinates raise no PropertyChanged.
        /// </summary>
        public double PointX;
        public double PointY;
        public double PointZ;

        public string Name { get => name; set => SetField(ref name, value); }
        public string GroupName { get => groupName; set => SetField(ref groupName, value); }
        public Color Color { get => color; set => SetField(ref color, value); }
        public bool Visible { get => visible; set => SetField(ref visible, value); }

        public DateTime ImportDate { get => importDate; }

        public string SourceFile { get => sourceFile; }

        ///<summary>
        ///Styling notation to be searched in the design axf that
        ///defines how a point is to be displayed in a word/excel document.
        ///</summary>
        public PointStyle ReportDisplayStyle { get => reportDisplayStyle; }

        #endregion

        /// <summary>
        /// A point read from a file: its name, position, the file and the group it goes in. It gets
        /// a new identity, no tags, shows, takes the import time and the default report style.
        /// </summary>
        public PointAsset(string name, double pointX, double pointY, double pointZ, string sourceFile, string groupName)
            : this(name, pointX, pointY, pointZ, groupName, Color.Empty, true, new List<string>(), Guid.NewGuid(),
                   sourceFile, DateTime.Now, new PointStyle())
        {
        }

        /// <summary>
        /// Every stored value, as a data package gives them back.
        /// </summary>
        public PointAsset(string name, double pointX, double pointY, double pointZ, string groupName, Color color,
                          bool visible, List<string> descriptiveTags, Guid id, string sourceFile, DateTime importDate,
                          PointStyle reportDisplayStyle)
        {
            Id = id;
            this.name = name;
            PointX = pointX;
            PointY = pointY;
            PointZ = pointZ;
            this.groupName = groupName;
            this.color = color;
            this.visible = visible;
            this.descriptiveTags = descriptiveTags;
            this.sourceFile = sourceFile;
            this.importDate = importDate;
            this.reportDisplayStyle = reportDisplayStyle;
        }

        #region property notification methods

        public event PropertyChangedEventHandler PropertyChanged;

        ///<summary>
        ///Notifies any event subscribers that a property has been updated.
        ///</summary>
        ///<params>
        ///[CallerMemberName] string propertyName:
        /// Auto connects to the name of the property which calls this method.
        /// This way you don't have to directly re-enter a property name by hand
        /// every time you call this method, since it's likely you'll be calling
        /// this method when a property gets updated.
        /// Read more here: https://learn.microsoft.com/en-us/dotnet/csharp/language-reference/attributes/caller-information
        ///</params>
        [MethodImpl(MethodImplOptions.NoInlining)]
        protected virtual void OnPropertyChanged([CallerMemberName] string propertyName = null)
        {
            PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName));
        }

        ///<summary>
        /// Sets a given field to a value if it's new, then sends a notification
        /// through OnPropertyChanged to any receiving event subscribers.
        ///</summary>
        ///<returns>
        /// Returns true if the field was found to be new, subsequently set
        /// to the given value, and a notification was sent. Returns false
        /// if the value is unchanged.
        ///</returns>
        ///<params>
        /// ref T field: The member of type T that the method will compare 'value' to.
        /// T value: The value the 'field' will be set to if it's found to be new.
        /// [CallerMemberName] string propertyName:
        /// Auto connects to the name of the property which calls this method (SetField).
        /// This way you don't have to directly re-enter a property name by hand
        /// every time you call this method.
        /// Read more here: https://learn.microsoft.com/en-us/dotnet/csharp/language-reference/attributes/caller-information
        ///</params>
        [MethodImpl(MethodImplOptions.NoInlining)]
        protected bool SetField<T>(ref T field, T value, [CallerMemberName] string propertyName = null)
        {
            // Uses the default comparer, so setting an equal value raises no notification. For
            // DescriptiveTags this is reference equality, so editing the list in place never
            // notifies.
            if (EqualityComparer<T>.Default.Equals(field, value))
            {
                return false;
            }
            field = value;
            OnPropertyChanged(propertyName);
            return true;
        }

        #endregion

        /// <summary>
        /// Makes a deep copy through a data package round trip. The tag list is rebuilt, and the
        /// import date is rewritten as text and parsed back, so any sub-second part is dropped.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public PointAsset Clone()
        {
            return PointAssetDataPackage.LoadFromDataPackage(
                PointAssetDataPackage.GetDataPackage(this)
            );
        }

        /// <summary>
        /// Clone under the name the point properties view calls it by; both of its forms make the
        /// same full copy.
        /// </summary>
        public PointAsset AClone(bool forReport = false)
        {
            return Clone();
        }

        /// <summary>
        /// Two assets are equal only when every stored value matches. Coordinates may differ by up
        /// to 1e-05, so X values of 1.000004 and 1.000009 still count as equal. Tags must match in
        /// both order and content.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public bool Equals(PointAsset other)
        {
            if (other is null) return false;
            if (ReferenceEquals(this, other)) return true; // This compares memory addresses. Same address = equals to self.
            if (Id != other.Id) return false;
            if (!PointX.EffectivelyEquals(other.PointX, 1e-05)) return false;
            if (!PointY.EffectivelyEquals(other.PointY, 1e-05)) return false;
            if (!PointZ.EffectivelyEquals(other.PointZ, 1e-05)) return false;
            // Throws if either asset has a null tag list.
            if (DescriptiveTags.Count != other.DescriptiveTags.Count) return false;
            for (int i = 0; i < DescriptiveTags.Count; i++)
            {
                if (!string.Equals(DescriptiveTags[i], other.DescriptiveTags[i])) return false;
            }
            if (!string.Equals(Name, other.Name)) return false;
            if (!string.Equals(GroupName, other.GroupName)) return false;
            if (!string.Equals(SourceFile, other.SourceFile)) return false;
            if (!ColorUtilities.Equals(Color, other.Color)) return false;
            if (Visible != other.Visible) return false;
            if (!Equals(ReportDisplayStyle, other.ReportDisplayStyle)) return false;
            if (!Equals(ImportDate, other.ImportDate)) return false;

            return true;
        }

        /// <summary>
        /// An object of a derived type is never equal to a PointAsset, because the exact runtime
        /// types must match.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public override bool Equals(object obj)
        {
            if (ReferenceEquals(null, obj)) return false;
            if (ReferenceEquals(this, obj)) return true;
            if (obj.GetType() != GetType()) return false;
            return Equals((PointAsset)obj);
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public override int GetHashCode()
        {
            return HashCodes.CreateHashCode();
        }
    }
}
