using System.Reflection;
using calmeZo.Utilities.Base;

namespace Licensing
{
    /// <summary>
    /// 元素获取方式
    /// </summary>
    internal enum KeySource
    {
        /// <summary>
        /// 内置元素
        /// </summary>
        [Obfuscation(Exclude = true, StripAfterObfuscation = false)]
        Inbuilt,

        /// <summary>
        /// 外部程序集
        /// </summary>
        [Obfuscation(Exclude = true, StripAfterObfuscation = false)]
        ExternalAssembly,

        /// <summary>
        /// HDD载入
        /// </summary>
        [Obfuscation(Exclude = true, StripAfterObfuscation = false)]
        HDD,
    }
}
