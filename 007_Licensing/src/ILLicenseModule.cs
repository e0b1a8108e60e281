using System.Runtime.CompilerServices;

/// <summary>
/// Although the half-intended purpose here was to provide some form of software-lock before we had a proper licensing suite, this module is entirely obsolete.
/// The closest thing we have to a 'software lock' now is the licensing suite's aegis-readonly setting.
/// </summary>
internal class ILLicenseModule
{
    /// <summary>
    /// Has no state and no behaviour. Constructing it has no effect.
    /// </summary>
    [MethodImpl(MethodImplOptions.NoInlining)]
    public ILLicenseModule() { }
}
