using System.Drawing;
using System.Linq;
using System.Resources;

namespace calmeZo.Utilities.Enumerations
{
    /// <summary>
    /// An enumeration that provides localized text as a companion string representation.
    /// </summary>
    public abstract class LocalizedEnumeration
        : Enumeration
    {
        private readonly string localizedName;
        private readonly ResourceManager resourceManager;

        /// <summary>
        /// A value whose localized text is the string that <paramref name="resourceManager"/> holds
        /// under <paramref name="name"/> (the name itself where it holds none).
        /// </summary>
        protected LocalizedEnumeration(int value, string name, ResourceManager resourceManager, Image image)
            : base(value, name)
        {
            this.resourceManager = resourceManager;
            localizedName = resourceManager?.GetString(name) ?? name;
            Image = image;
        }

        /// <summary>
        /// Gets the image shown with the value, if any.
        /// </summary>
        public Image Image { get; }

        /// <summary>
        /// Gets the string representation of the instance.
        /// </summary>
        /// <value><see cref="string"/>.</value>
        public string LocalizedName
        {
            get { return localizedName; }
        }

        /// <summary>
        /// Gets the resource manager associated with the enum.
        /// </summary>
        /// <value><see cref="ResourceManager" />.</value>
        protected ResourceManager ResourceManager
        {
            get { return resourceManager; }
        }

        /// <summary>
        /// Gets an enumeration based on the type <typeparamref name="T"/> according to it's localized name, if one exists.
        /// </summary>
        /// <typeparam name="T">The type of the enumeration to search for.</typeparam>
        /// <param name="localizedName">Name of the localized name to search for.</param>
        /// <returns>An instance of type <typeparamref name="T"/> if exists, otherwise <value>null</value>.</returns>
        public static T FromLocalizedName<T>(string localizedName)
            where T : LocalizedEnumeration
        {
            // The null-conditional calls cover GetAll returning null, so the lookup then yields
            // null instead of throwing.
            var enumValues = GetAll<T>()?.ToList();

            // The match is exact and case-sensitive; if two values share the same localized text,
            // the first in GetAll order wins.
            return enumValues?.FirstOrDefault(val => val.LocalizedName == localizedName);
        }

        /// <summary>
        /// Returns a <see cref="System.String" /> that represents the localized text for this instance.
        /// </summary>
        /// <returns>A <see cref="System.String" /> that represents this instance.</returns>
        public override string ToString()
        {
            // The type converter lists and matches values by this text, so it must stay equal to
            // LocalizedName.
            return LocalizedName;
        }
    }
}
