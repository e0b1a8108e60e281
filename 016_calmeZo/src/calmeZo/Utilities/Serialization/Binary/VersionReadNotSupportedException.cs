/*
 * Signals that serialized data carries a version number the reader cannot handle;
 * VersionHelpers.CheckVersion throws it for versions at or below zero or above the current
 * version.
 */
using System;

namespace calmeZo.Utilities.Serialization.Binary
{
    /// <summary>
    /// 當欲反序列化的版本資料不支援時發生的例外
    /// </summary>
    public class VersionReadNotSupportedException : Exception
    {
        private readonly string _objectName;
        private readonly string _version;

        /// <summary>
        /// Both values are only stored here; Message rebuilds its text from them on each access
        /// instead of passing it to the base constructor.
        /// </summary>
        public VersionReadNotSupportedException(string version, string objectName)
        {
            _version = version;
            _objectName = objectName;
        }

        /// <summary>
        /// VersionRead
        /// </summary>
        public string VersionRead => _version;

        /// <summary>
        /// ObjectName
        /// </summary>
        public string ObjectName => _objectName;

        /// <summary>
        /// Message
        /// </summary>
        public override string Message =>
            "版本 " + VersionRead + " 的資料讀取尚未支援，當時欲讀取的資料物件是： " + ObjectName +
            global::Resources.EncryptedStringTable.LookupString(192);
    }
}
