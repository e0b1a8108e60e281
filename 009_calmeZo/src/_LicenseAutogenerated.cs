/*
 * Declares an empty internal class, with the unused-field compiler warning switched off.
 */
#pragma warning disable CS0169
internal class ILLicenseModule { }
