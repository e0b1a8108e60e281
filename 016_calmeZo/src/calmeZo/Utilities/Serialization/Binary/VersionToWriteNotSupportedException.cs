using System;

namespace calmeZo.Utilities.Serialization.Binary
{
    /// <summary>
    /// 當欲序列化的版本寫入資料不支援時發生的例外
    /// </summary>
    public class VersionToWriteNotSupportedException : Exception
    {
        /// <summary>
        /// No code shown assigns this field, so the message keeps whatever value it has by default.
        /// </summary>
        private readonly string _versionToRead;

        /// <summary>
        /// Message
        /// </summary>
        public override string Message => "版本 " + _versionToRead + " 的資料寫入尚未支援";
    }
}
