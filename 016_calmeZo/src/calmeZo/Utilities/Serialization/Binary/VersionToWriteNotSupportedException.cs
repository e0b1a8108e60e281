using System;

namespace calmeZo.Utilities.Serialization.Binary
{
    /// <summary>
    /// 當欲序列化的版本寫入資料不支援時發生的例外
    /// </summary>
    public class VersionToWriteNotSupportedException : Exception
    {
        private readonly string _versionToRead;

        /// <summary>
        /// The writers pass themselves: the message names what could not be written.
        /// </summary>
        public VersionToWriteNotSupportedException(object versionToWrite)
        {
            _versionToRead = versionToWrite?.ToString();
        }

        /// <summary>
        /// Message
        /// </summary>
        public override string Message => "版本 " + _versionToRead + " 的資料寫入尚未支援";
    }
}
