namespace calmeZo.Utilities.Serialization.Binary
{
    /// <summary>
    /// 關於 Version 在讀取時所需要的協助器
    /// </summary>
    public static class VersionHelpers
    {
        /// <summary>
        /// 檢查版本是否支援的方法 (若 <paramref name="versionRead" /> 小於或等於零，或大於 <paramref name="currentVersion" /> [目前版本] 將拋出例外)
        /// </summary>
        /// <param name="currentVersion">目前版本</param>
        /// <param name="versionRead">讀入版本</param>
        /// <param name="objectName">當時欲讀入的資料物件名稱</param>
        /// <exception cref="VersionReadNotSupportedException">當版本不支援時發生此例外</exception>
        public static void CheckVersion(int currentVersion, int versionRead, string objectName)
        {
            // Version 0, negatives and anything newer than currentVersion are rejected, e.g.
            // current 3 accepts only 1 to 3.
            if (versionRead <= 0 || versionRead > currentVersion)
            {
                // The version goes in as text, so the exception's VersionRead holds its decimal
                // string.
                throw new VersionReadNotSupportedException(versionRead.ToString(), objectName);
            }
        }
    }
}
