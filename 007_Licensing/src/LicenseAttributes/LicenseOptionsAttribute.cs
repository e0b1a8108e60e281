/*
 * Carries four licensing settings as a metadata attribute: trial, offline and networked flags plus
 * a product key string. Each setting lives in a private field that is reached only through a
 * Get/Set method pair. Because these are methods and not properties, attribute syntax cannot
 * assign them by name, so values change only when code calls the setters on an instance. The flags
 * default to false and the key to null until they are set.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace LicenseAttributes
{
    /// <summary>
    /// AllowMultiple lets one target carry several option sets, and Inherited = false keeps them
    /// off derived classes.
    /// </summary>
    [AttributeUsage( AttributeTargets.Assembly | AttributeTargets.Class | AttributeTargets.Struct | AttributeTargets.Enum
                   | AttributeTargets.Method | AttributeTargets.Property | AttributeTargets.Field | AttributeTargets.Event
                   | AttributeTargets.Interface | AttributeTargets.Parameter | AttributeTargets.Delegate,
                     AllowMultiple = true, Inherited = false )]
    [ComVisible( true )]
    internal sealed class LicenseOptionsAttribute : Attribute
    {

        private bool isTrial;
        private bool isOffline;
        private bool isNetworked;

        private string productKey;

        /// <summary>
        /// NoInlining keeps each accessor a separate call.
        /// </summary>
        [MethodImpl( MethodImplOptions.NoInlining )]
        [SpecialName]
        public bool GetTrial()
        {
            return isTrial;
        }

        [MethodImpl( MethodImplOptions.NoInlining )]
        [SpecialName]
        public void SetTrial
            ( bool value )
        {
            isTrial = value;
        }

        [MethodImpl( MethodImplOptions.NoInlining )]
        [SpecialName]
        public bool GetOffline()
        {
            return isOffline;
        }

        [MethodImpl( MethodImplOptions.NoInlining )]
        [SpecialName]
        public void SetOffline
            ( bool value )
        {
            isOffline = value;
        }

        [MethodImpl( MethodImplOptions.NoInlining )]
        [SpecialName]
        public string GetProductKey()
        {
            return productKey;
        }

        [MethodImpl( MethodImplOptions.NoInlining )]
        [SpecialName]
        public void SetProductKey
            ( string value )
        {
            productKey = value;
        }

        [MethodImpl( MethodImplOptions.NoInlining )]
        [SpecialName]
        public bool GetNetworked()
        {
            return isNetworked;
        }

        [MethodImpl( MethodImplOptions.NoInlining )]
        [SpecialName]
        public void SetNetworked
            ( bool value )
        {
            isNetworked = value;
        }
    }
}
